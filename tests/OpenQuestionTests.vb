''' <summary>
''' Tests how opening the access point form for a stored question fills its controls and sets its
''' buttons. Each test registers question 1 with NewQuestion, seeds tables with Exec or
''' AddWirelessRow, opens the form with OpenAccessPoint and compares control values with what was
''' seeded. The theory sets the globals gblnusercorans, gblnuserres and gstrflashcard before
''' opening, and the asserts show that the form reads them when it loads.
''' </summary>
Public Class OpenQuestionTests
    <Fact>
    Public Sub OpeningAQuestionFillsTheSetupPageAndTheWirelessControlsFromTheStoredRows()
        NewQuestion(1, "accwireless", "ssidname")
        ' The seeded DHCP row is split across the setup page. The first three octets of the local
        ' IP, "192.168.0.", become the DHCP start label, and only the last part, 100, goes in the
        ' start box. The second DNS server fills four octet boxes.
        Exec("insert into accpoint_setup_autoconfdhcp values ('192.168.0.1', '255.255.255.128', '192.168.0.100', 50, 1440, '8.8.8.8', '8.8.4.4', 'AP1', 'FastEthernet0', 'UA', 'UA', 'Router1', 'Host1', 'example.local', 0, 1)")
        AddWirelessRow("Mixed", "Office", "11- 2.462GHz", "Disable", "WEP", "ABCDEF1234", 1)
        Using frm As frmaccesspoint = OpenAccessPoint()
            Assert.Equal({"192", "168", "0", "1"}, {frm.txtlocalip1.Text, frm.txtlocalip2.Text, frm.txtlocalip3.Text, frm.txtlocalip4.Text})
            Assert.Equal("255.255.255.128", frm.cmblocalsubmask.Text)
            Assert.True(frm.rdodhcpenable.Checked)
            Assert.Equal("192.168.0.", frm.lbldhcpstartip1.Text)
            Assert.Equal("100", frm.DhcpStartIpTextBox.Text)
            Assert.Equal("50", frm.MaxDhcpUsersTextBox.Text)
            Assert.Equal("1440", frm.txtclientlease.Text)
            Assert.Equal({"8", "8", "4", "4"}, {frm.Dns2Octet1TextBox.Text, frm.Dns2Octet2TextBox.Text, frm.Dns2Octet3TextBox.Text, frm.Dns2Octet4TextBox.Text})
            Assert.Equal({"Router1", "Host1", "example.local"}, {frm.txtroutername.Text, frm.txthostname.Text, frm.txtdomainname.Text})
            Assert.Equal("Mixed", frm.txtwirenetwmode.Text)
            Assert.Equal("Office", frm.txtssidname.Text)
            Assert.Equal("11- 2.462GHz", frm.cmbwirelesschannel.Text)
            Assert.Equal("WEP", frm.cmbsecmode.Text)
            Assert.Equal("ABCDEF1234", frm.txtweppassword.Text)
        End Using
    End Sub

    ''' <summary>
    ''' When gblnuserres is True, save and reset are disabled. The flash card button shows only for
    ''' a non-empty gstrflashcard. The show answer button's enabled state and caption must match the
    ''' last two columns of each row.
    ''' </summary>
    <Theory>
    <InlineData(True, False, "", True, "Show Answer")>
    <InlineData(False, True, "Card", False, "View Correct Answer")>
    Public Sub TheButtonsFollowTheHostsFlags(ByVal usercorans As Boolean, ByVal userres As Boolean, ByVal flashcard As String, ByVal showansenabled As Boolean, ByVal showanstext As String)
        NewQuestion(1, "accwireless", "ssidname")
        gblnusercorans = usercorans
        gblnuserres = userres
        gstrflashcard = flashcard
        Using frm As frmaccesspoint = OpenAccessPoint()
            Assert.Equal(Not userres, frm.butwirelesssave.Enabled)
            Assert.Equal(Not userres, frm.butreset.Enabled)
            Assert.Equal(flashcard <> "", frm.butflashcard.Visible)
            Assert.Equal(showansenabled, frm.butshowans.Enabled)
            Assert.Equal(showanstext, frm.butshowans.Text)
        End Using
    End Sub
End Class

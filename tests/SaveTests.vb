''' <summary>
''' Tests what the save button writes. The stored user answer is built from different controls for
''' each question subtype. The other tests check that a second save updates setup rows instead of
''' duplicating them, that the static IP row keeps only complete values, that answer rows stay as
''' seeded, and that an empty lease is stored as 0.
''' </summary>
Public Class SaveTests
    ''' <summary>
    ''' Subtype ssidname stores the SSID, or UA when the SSID is empty. Subtype ssidbr stores the
    ''' broadcast choice, which is Disable from rdossiddisable. Subtype secmode joins the mode and
    ''' the key with '#'. Subtype swb joins SSID, broadcast, mode and key, giving Home#Disable#WPA2
    ''' - PSK#pass1.
    ''' </summary>
    <Theory>
    <InlineData("ssidname", "Home", "Home")>
    <InlineData("ssidname", "", "UA")>
    <InlineData("ssidbr", "Home", "Disable")>
    <InlineData("secmode", "Home", "WPA2 - PSK#pass1")>
    <InlineData("swb", "Home", "Home#Disable#WPA2 - PSK#pass1")>
    Public Sub SaveAndExitStoresTheAnswerOfTheQuestionsSubtype(ByVal subtype As String, ByVal ssid As String, ByVal expected As String)
        NewQuestion(1, "accwireless", subtype)
        Dim frm As frmaccesspoint = OpenAccessPoint()
        frm.txtssidname.Text = ssid
        frm.rdossiddisable.Checked = True
        frm.cmbsecmode.SelectedItem = "WPA2 - PSK"
        frm.txtweppassword.Text = "pass1"
        frm.butwirelesssave.PerformClick()
        Assert.True(frm.IsDisposed)
        Assert.Equal(expected, UserAnswer())
    End Sub

    <Fact>
    Public Sub ASecondSaveUpdatesTheDhcpRowInsteadOfAddingOne()
        NewQuestion(1, "accwireless", "ssidname")
        Dim frm As frmaccesspoint = OpenAccessPoint()
        frm.txtroutername.Text = "First"
        frm.butwirelesssave.PerformClick()
        ' The reopened form must show "First". After the second save, a single row reading
        ' "Second" shows the row was updated in place.
        frm = OpenAccessPoint()
        Assert.Equal("First", frm.txtroutername.Text)
        frm.txtroutername.Text = "Second"
        frm.butwirelesssave.PerformClick()
        Assert.Equal({"Second"}, Rows("select router_name from accpoint_setup_autoconfdhcp where hostname='AP1' and qid=1"))
    End Sub

    <Fact>
    Public Sub SaveAndExitStoresTheStaticIpPageWhenThatTypeIsChosen()
        NewQuestion(1, "accwireless", "ssidname")
        Dim frm As frmaccesspoint = OpenAccessPoint()
        frm.cmbbasicsetup.SelectedItem = "Static IP"
        Dim boxes As TextBox() = {frm.txtsetuplocalip1, frm.txtsetuplocalip2, frm.txtsetuplocalip3, frm.txtsetuplocalip4,
                                  frm.txtsetupsubmask1, frm.txtsetupsubmask2, frm.txtsetupsubmask3,
                                  frm.txtsetupgateway1, frm.txtsetupgateway2, frm.txtsetupgateway3, frm.txtsetupgateway4}
        Dim values As String() = {"203", "0", "113", "5", "255", "255", "255", "203", "0", "113", "1"}
        For i As Integer = 0 To boxes.Length - 1
            boxes(i).Text = values(i)
        Next
        frm.butwirelesssave.PerformClick()
        Const staticrow As String = "select internet_ipadd || '|' || subnetmask || '|' || def_gateway from accpoint_setup_staticip where hostname='AP1' and qid=1"
        Assert.Equal({"203.0.113.5|UA|203.0.113.1"}, Rows(staticrow))

        ' After reopening, only the fourth IP box is set before saving, and the expected row then
        ' holds UA in all three columns.
        frm = OpenAccessPoint()
        frm.cmbbasicsetup.SelectedItem = "Static IP"
        frm.txtsetuplocalip4.Text = "6"
        frm.butwirelesssave.PerformClick()
        Assert.Equal({"UA|UA|UA"}, Rows(staticrow))
    End Sub

    <Fact>
    Public Sub WhereOnlyTheAnswerRowsExistTheSaveAddsTheLearnersRows()
        NewQuestion(1, "accwireless", "ssidname")
        ' Both seeded rows have userstatus 0, as the union query below reads them, and router name
        ' Answer. The save must add separate userstatus=1 rows holding "Mine" and leave these rows
        ' unchanged.
        Exec("insert into accpoint_setup_autoconfdhcp values ('UA', 'UA', 'UA', 0, 0, 'UA', 'UA', 'AP1', 'FastEthernet0', 'UA', 'UA', 'Answer', 'UA', 'UA', 1, 0)")
        Exec("insert into accpoint_setup_staticip values ('10.0.0.9', 'UA', 'UA', 'UA', 'UA', 'UA', 0, 0, 'UA', 'UA', 'AP1', 'FastEthernet0', 'UA', 'UA', 'Answer', 'UA', 'UA', 1, 0)")
        Dim frm As frmaccesspoint = OpenAccessPoint()
        frm.txtroutername.Text = "Mine"
        frm.cmbbasicsetup.SelectedItem = "Static IP"
        frm.butwirelesssave.PerformClick()
        Assert.Equal({"Mine"}, Rows("select router_name from accpoint_setup_autoconfdhcp where qid=1 and userstatus=1"))
        Assert.Equal({"Mine"}, Rows("select router_name from accpoint_setup_staticip where qid=1 and userstatus=1"))
        Assert.Equal({"Answer", "Answer"}, Rows("select router_name from accpoint_setup_autoconfdhcp where userstatus=0 union all select router_name from accpoint_setup_staticip where userstatus=0"))
    End Sub

    <Fact>
    Public Sub AnEmptyLeaseBoxIsSavedAsZero()
        NewQuestion(1, "accwireless", "ssidname")
        Dim frm As frmaccesspoint = OpenAccessPoint()
        ' Enabling DHCP makes the lease box editable. With that box emptied, the save still closes
        ' the form, and both the DHCP row and the static row store client_leasetime as 0.
        frm.rdodhcpenable.Checked = True
        frm.txtclientlease.Text = ""
        frm.cmbbasicsetup.SelectedItem = "Static IP"
        frm.butwirelesssave.PerformClick()
        Assert.True(frm.IsDisposed)
        Assert.Equal({"0", "0"}, Rows("select client_leasetime from accpoint_setup_autoconfdhcp union all select client_leasetime from accpoint_setup_staticip"))
    End Sub
End Class

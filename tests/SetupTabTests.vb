''' <summary>
''' Tests how the setup page switches panels with the connection type and how the DHCP radio buttons
''' lock the DHCP boxes. Choosing a cmbbasicsetup item shows exactly one of panelstaticip and
''' panelautodhcpip. Toggling rdodhcpenable and rdodhcpdisable flips ReadOnly on the start IP box
''' and the DNS octet boxes.
''' </summary>
Public Class SetupTabTests
    <Fact>
    Public Sub ConnectionTypeShowsItsPanelAndDhcpDisableMakesTheBoxesReadOnly()
        NewQuestion(1, "accwireless", "ssidname")
        Using frm As frmaccesspoint = OpenAccessPoint()
            ' With no stored DHCP row, DHCP opens disabled and the host name is the device's.
            Assert.True(frm.rdodhcpdisable.Checked)
            Assert.True(frm.DhcpStartIpTextBox.ReadOnly)
            Assert.Equal("AP1", frm.txthostname.Text)
            frm.butsetup.PerformClick()
            frm.cmbbasicsetup.SelectedItem = "Static IP"
            Assert.True(frm.panelstaticip.Visible)
            Assert.False(frm.panelautodhcpip.Visible)
            frm.cmbbasicsetup.SelectedItem = "Automatic Configuration - DHCP"
            Assert.False(frm.panelstaticip.Visible)
            Assert.True(frm.panelautodhcpip.Visible)

            frm.rdodhcpenable.Checked = True
            Assert.False(frm.DhcpStartIpTextBox.ReadOnly)
            Assert.False(frm.Dns1Octet1TextBox.ReadOnly)
            frm.rdodhcpdisable.Checked = True
            Assert.True(frm.DhcpStartIpTextBox.ReadOnly)
            Assert.True(frm.Dns1Octet1TextBox.ReadOnly)
        End Using
    End Sub
End Class

''' <summary>
''' Tests the basic wireless and wireless security panels. The first test checks that a stored SSID
''' of UA shows as an empty box and that a stored Disable checks rdossiddisable. The second test
''' seeds a correct-answer row and a learner row and expects the learner's values on screen, while
''' the WEP key box still refills from the correct-answer row's key.
''' </summary>
Public Class WirelessTabTests
    <Fact>
    Public Sub BasicWirelessSettingsShowTheStoredRowWithUAAsAnEmptySsid()
        NewQuestion(1, "accwireless", "ssidname")
        AddWirelessRow("Wireless-G Only", "UA", "3- 2.422GHz", "Disable", "Disable", "UA", 1)
        Using frm As frmaccesspoint = OpenAccessPoint()
            frm.butwireless.PerformClick()
            Assert.True(frm.panelbasicwireset.Visible)
            ' Once the wireless tab is shown, the security panel is expected to be wider than the
            ' text panel.
            Assert.True(frm.panelwirelesssecurity.Width > frm.panelwirelesstext.Width)
            Assert.Equal("Wireless-G Only", frm.txtwirenetwmode.Text)
            Assert.Equal("", frm.txtssidname.Text)
            Assert.Equal("3- 2.422GHz", frm.cmbwirelesschannel.Text)
            Assert.True(frm.rdossiddisable.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub TheLearnersRowWinsOverTheCorrectAnswerAndWepRefillsTheStoredKey()
        NewQuestion(1, "accwireless", "secmode")
        AddWirelessRow("Mixed", "Right", "6- 2.437GHz", "Enable", "WEP", "KEY123", 1)
        AddWirelessRow("Mixed", "Mine", "6- 2.437GHz", "Enable", "Disable", "UA", 0)
        Using frm As frmaccesspoint = OpenAccessPoint()
            Assert.Equal("Mine", frm.txtssidname.Text)
            ' The learner row's stored Disable appears as "Disabled" in the security mode combo.
            ' The WEP key box stays hidden until WEP is chosen, and it then shows KEY123 from the
            ' row seeded with a final 1.
            Assert.Equal("Disabled", frm.cmbsecmode.Text)
            frm.butwireless.PerformClick()
            Assert.Equal("Mine", frm.txtssidname.Text)
            frm.SwitchButton2.PerformClick()
            Assert.True(frm.panwiresecmode.Visible)
            Assert.False(frm.txtweppassword.Visible)
            frm.cmbsecmode.SelectedItem = "WEP"
            Assert.True(frm.txtweppassword.Visible)
            Assert.Equal("KEY123", frm.txtweppassword.Text)
            frm.cmbsecmode.SelectedItem = "Disabled"
            Assert.False(frm.txtweppassword.Visible)
        End Using
    End Sub
End Class

''' <summary>
''' Tests that reset removes a learner's saved work and that cancel writes nothing. The reset test
''' first saves through the form and adds a macfilter row by hand, so learner rows exist in all four
''' tables before it reopens the form and resets.
''' </summary>
Public Class ResetCancelTests
    <Fact>
    Public Sub ResetDeletesTheLearnersRowsAndReloadsTheCorrectAnswer()
        NewQuestion(1, "accwireless", "ssidname")
        AddWirelessRow("Mixed", "Right", "6- 2.437GHz", "Enable", "Disable", "UA", 1)
        ' frm is not wrapped in Using because the save click is expected to close the form, as the
        ' save tests confirm through IsDisposed.
        Dim frm As frmaccesspoint = OpenAccessPoint()
        frm.txtssidname.Text = "Mine"
        frm.cmbbasicsetup.SelectedItem = "Static IP"
        frm.butwirelesssave.PerformClick()
        Exec("insert into accpoint_macfilter (devname, clientmacaddr, macpermit, macdeny, qid, userstatus, AnsCor) values ('AP1', 'NA', 1, 0, 1, 1, 0)")
        Assert.Equal("Mine", UserAnswer())

        Using reopened As frmaccesspoint = OpenAccessPoint()
            Assert.Equal("Mine", reopened.txtssidname.Text)
            reopened.txthostname.Text = "Changed"
            reopened.butreset.PerformClick()
            Assert.Equal("UA", UserAnswer())
            ' Rows with AnsCor=0 are the learner's. The wireless row seeded with a final 1
            ' survives, and its SSID "Right" is reloaded into the open form. The host name goes
            ' back to the device name AP1, and the connection type goes back to its first item.
            Assert.Equal({"0"}, Rows("select count(*) from accpoint_wireless where qid=1 and AnsCor=0"))
            Assert.Equal({"0"}, Rows("select count(*) from accpoint_macfilter where qid=1 and AnsCor=0"))
            Assert.Equal({"0"}, Rows("select count(*) from accpoint_setup_autoconfdhcp where qid=1"))
            Assert.Equal({"0"}, Rows("select count(*) from accpoint_setup_staticip where qid=1"))
            Assert.Equal({"Right"}, Rows("select wireless_netname from accpoint_wireless where qid=1"))
            Assert.Equal("Right", reopened.txtssidname.Text)
            Assert.Equal("AP1", reopened.txthostname.Text)
            Assert.Equal(0, reopened.cmbbasicsetup.SelectedIndex)
            Assert.True(reopened.rdodhcpdisable.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub CancelAndExitClosesWithoutSaving()
        NewQuestion(1, "accwireless", "ssidname")
        Dim frm As frmaccesspoint = OpenAccessPoint()
        frm.txtssidname.Text = "Mine"
        ' A disposed form with no wireless row and an answer of UA shows that cancel closed the
        ' form without storing anything.
        frm.butwirelesscancel.PerformClick()
        Assert.True(frm.IsDisposed)
        Assert.Equal({"0"}, Rows("select count(*) from accpoint_wireless"))
        Assert.Equal("UA", UserAnswer())
    End Sub
End Class

''' <summary>
''' Seeds question 5 with an answer key: AP1's own row with MAC 'NA' and permit set, PC1 permitted,
''' and Laptop1 not. The tests then check the MAC filter panel's Permit/Prevent choice, the device
''' list's Save (which replaces the learner's rows and feeds the answer), and its Close, which
''' writes nothing.
''' </summary>
Public Class MacFilterTests
    Private Shared Sub NewMacFilterQuestion()
        NewQuestion(5, "accmacfilter", "macadd")
        Exec("insert into accpoint_macfilter (devname, clientmacaddr, macpermit, macdeny, qid, userstatus, AnsCor) values ('AP1', 'NA', 1, 0, 5, 1, 1), ('PC1', '00A0.C914.1A2B', 1, 0, 5, 1, 1), ('Laptop1', '00A0.C914.3C4D', 0, 0, 5, 1, 1)")
    End Sub

    Private Shared Function OpenMacFilterPage() As frmaccesspoint
        Dim frm As frmaccesspoint = OpenAccessPoint()
        frm.butwireless.PerformClick()
        ' After the wireless page, this click leaves panelwirelessmacfilter1 visible, as the first
        ' test checks.
        frm.SwitchButton3.PerformClick()
        Return frm
    End Function

    <Fact>
    Public Sub EnableShowsThePermitPreventChoiceReadFromTheStoredRow()
        NewMacFilterQuestion()
        Using frm As frmaccesspoint = OpenMacFilterPage()
            Assert.True(frm.panelwirelessmacfilter1.Visible)
            Assert.False(frm.buteditmacfilter.Visible)
            frm.rdowiremacenable.Checked = True
            Assert.True(frm.buteditmacfilter.Visible)
            ' Only answer key rows exist, so the choice comes from AP1's row, whose permit is 1.
            Assert.True(frm.rdomacpermit.Checked)
            Assert.False(frm.rdomacprevent.Checked)
            frm.rdowiremacdisable.Checked = True
            Assert.False(frm.rdomacpermit.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TheSavedListIsTheAnswerAndThePageShowsTheSavedChoice()
        NewMacFilterQuestion()
        Dim frm As frmaccesspoint = OpenMacFilterPage()
        frm.rdowiremacenable.Checked = True
        frm.rdomacprevent.Checked = True
        frm.buteditmacfilter.PerformClick()
        Dim list As frmmacaddfilterlist = OpenForm(Of frmmacaddfilterlist)()
        ' With no learner rows, the list falls back to the answer key. It leaves out the NA row
        ' and checks PC1 because its permit is 1.
        Assert.Equal({"PC1  00A0.C914.1A2B", "Laptop1  00A0.C914.3C4D"}, list.chkclientdevices.Items.Cast(Of String)())
        Assert.Equal({0}, list.chkclientdevices.CheckedIndices.Cast(Of Integer)())
        list.chkclientdevices.SetItemChecked(0, False)
        list.chkclientdevices.SetItemChecked(1, True)
        list.butsave.PerformClick()
        Assert.True(list.IsDisposed)
        frm.butwirelesssave.PerformClick()
        ' Each device is written as name#yes or name#no, by its checked state, in list order.
        Assert.Equal("PC1#no#Laptop1#yes", UserAnswer())

        Using reopened As frmaccesspoint = OpenMacFilterPage()
            ' This is read back from the learner's AP1 row, which Save wrote with deny set by the
            ' Prevent choice.
            Assert.True(reopened.rdomacprevent.Checked)
            Assert.False(reopened.rdomacpermit.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub TheListShowsTheLearnersRowsOnceSavedAndItsCloseSavesNothing()
        NewMacFilterQuestion()
        Exec("insert into accpoint_macfilter (devname, clientmacaddr, macpermit, macdeny, qid, userstatus, AnsCor) values ('AP1', 'NA', 0, 1, 5, 1, 0), ('PC1', '00A0.C914.1A2B', 0, 0, 5, 1, 0)")
        Using frm As frmaccesspoint = OpenMacFilterPage()
            frm.rdowiremacenable.Checked = True
            Assert.True(frm.rdomacprevent.Checked)
            frm.buteditmacfilter.PerformClick()
            Dim list As frmmacaddfilterlist = OpenForm(Of frmmacaddfilterlist)()
            ' The learner's rows are listed first, so PC1 shows unchecked even though the answer
            ' key permits it.
            Assert.Equal({"PC1  00A0.C914.1A2B"}, list.chkclientdevices.Items.Cast(Of String)())
            Assert.Empty(list.chkclientdevices.CheckedIndices)
            list.chkclientdevices.SetItemChecked(0, True)
            list.butclose.PerformClick()
            ' Close saved nothing, so the learner's PC1 row still reads False.
            Assert.Equal({"False"}, Rows("select macpermit from accpoint_macfilter where devname='PC1' and AnsCor=0"))
        End Using
    End Sub
End Class

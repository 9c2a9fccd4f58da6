' Shows the correct-answer image for the current question. On load, the form reads the waptypeques
' row for the global CurrentQuestionId, takes a file name from column 5 and loads that file from
' the gstrpath1 folder into piccorans. When the user closes the form, it clears the shared
' blnrevcoransopen flag. Panel1 takes focus when the pointer enters it so that it receives wheel
' events and scrolls.
Imports System.Data.OleDb
Public Class frmrevcorans
    Private Sub butclose_Click(sender As Object, e As EventArgs) Handles butclose.Click
        Me.Close()

    End Sub

    Private Sub frmrevcorans_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            Case CloseReason.UserClosing
                ' Only a user-initiated close resets the flag; closes for other reasons, such as
                ' application shutdown, leave it unchanged.
                blnrevcoransopen = False
        End Select

    End Sub

    Private Sub frmrevcorans_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call fetch_coransimage()
    End Sub
    Private Sub fetch_coransimage()
        Dim cmd As OleDbCommand
        Dim rdr As OleDbDataReader
        Dim strcoransimg As String = ""

        ' Needs Connection already opened by procto_accdatabase and CurrentQuestionId set before
        ' the form loads.
        cmd = New OleDbCommand("select * from waptypeques where qid=" + CStr(CurrentQuestionId), Connection)
        rdr = cmd.ExecuteReader()
        Try
            If rdr.HasRows Then
                rdr.Read()
                ' Only the first matching row is used, and column 5 is treated as a file name
                ' relative to gstrpath1.
                strcoransimg = rdr.Item(5)
                piccorans.Image = Image.FromFile(System.IO.Path.Combine(gstrpath1, strcoransimg))
            End If
        Finally
            ' The Finally block closes the reader even if loading the image throws, so the open
            ' reader does not block later commands on the shared connection.
            rdr.Close()
        End Try
    End Sub

    Private Sub Panel1_MouseEnter(sender As Object, e As EventArgs) Handles Panel1.MouseEnter
        ' Wheel messages go to the focused control, so without this the panel would not scroll
        ' under the pointer.
        Panel1.Focus()
    End Sub
    Private Sub Panel1_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseWheel
        ' Positive Delta scrolls up by 2 and clamps at Minimum, so Value 1 gives 1-2=-1, which is
        ' below 0 and becomes 0; other deltas scroll down and clamp at Maximum.
        If e.Delta > 0 Then
            If (Panel1.VerticalScroll.Value - 2 >= Panel1.VerticalScroll.Minimum) Then
                Panel1.VerticalScroll.Value -= 2
            Else
                Panel1.VerticalScroll.Value = Panel1.VerticalScroll.Minimum
            End If
        Else
            If (Panel1.VerticalScroll.Value + 2 <= Panel1.VerticalScroll.Maximum) Then
                Panel1.VerticalScroll.Value += 2
            Else
                Panel1.VerticalScroll.Value = Panel1.VerticalScroll.Maximum

            End If
        End If

    End Sub


End Class

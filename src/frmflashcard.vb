''' <summary>
''' Displays the shared gstrflashcard text in txtexpln. When the user closes the window, it clears
''' the blnflashcardopen flag.
''' </summary>
Public Class frmflashcard

    Private Sub butclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butclose.Click
        Me.Close()
    End Sub

    Private Sub frmflashcard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close started by the user clears the flag. Closes for any other reason leave it
        ' set.
        Select Case e.CloseReason
            Case CloseReason.UserClosing
                blnflashcardopen = False
        End Select
    End Sub

    Private Sub frmflashcard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtexpln.Text = gstrflashcard
        txtexpln.SelectionStart = 0
    End Sub
End Class

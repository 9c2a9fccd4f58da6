Imports System.IO

Public Class frmhtmlflashcard
    Private Sub butclose_Click(sender As Object, e As EventArgs) Handles butclose.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Only a user-initiated close persists the page's highlights, removes the temporary page and
    ''' clears blnflashcardopen, so closes for other reasons leave the stored explanation and the
    ''' temporary file untouched.
    ''' </summary>
    Private Sub frmhtmlflashcard_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            save_userhighlightedhtmlfile()
            delete_temphtmlfile()
            blnflashcardopen = False

        End If
    End Sub

    ''' <summary>
    ''' Removes the file that DisplayHtml writes. It runs on close after the page's markup has been
    ''' saved to tblhtmlfilepath, so the temporary copy is no longer needed.
    ''' </summary>
    Private Sub delete_temphtmlfile()

        Dim strfilpath As String = gstrpath1 & "\tempexpln.html"
        If (System.IO.File.Exists(strfilpath)) Then
            System.IO.File.Delete(strfilpath)
        End If


    End Sub

    ''' <summary>
    ''' Shows the current question's explanation. A copy saved in tblhtmlfilepath is shown as is, so
    ''' earlier highlights survive. Otherwise the raw explanation from Questions is merged into the
    ''' question.txt template.
    ''' </summary>
    Private Sub frmhtmlflashcard_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strhtml As String
        Dim strexplntext = System.IO.File.ReadAllText(gstrpath1 & "\question.txt")
        Dim strexpln As String = ""

        'first check if the explanation exists in the html file path table, if so fetch the expln from there.
        Dim strfetchedexpln As String = fetch_explnfromtblhtmlpathtable()

        ' An empty string means the lookup found no row. The query already skips rows whose expln
        ' is 'NA', so this check repeats that rule.
        If strfetchedexpln <> "" And strfetchedexpln <> "NA" Then
            DisplayHtml(strfetchedexpln)
        Else
            'else get explanation from database
            Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("select Expln from Questions where QId=?", Connection)
            cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
            Dim rd As OleDb.OleDbDataReader
            rd = cmd.ExecuteReader

            If rd.HasRows Then
                rd.Read()
                strexpln = rd(0).ToString()
            End If

            rd.Close()

            ' The explanation replaces the empty placeholder element. For example,
            ' "<p><expln></expln></p>" with the explanation "Area = 4" becomes "<p>Area = 4</p>".
            strhtml = strexplntext.Replace("<expln></expln>", strexpln)

            Dim strtestexplnpath As String = gstrpath1 & "\testexpln.html"

            ' testexpln.html is overwritten only when it already exists. This method never creates
            ' it before navigating to it.
            If (System.IO.File.Exists(strtestexplnpath)) Then
                Dim sw As StreamWriter = New StreamWriter(strtestexplnpath)
                sw.Write(strhtml)
                sw.Close()
            End If
            WebBrowser1.Refresh()
            WebBrowser1.Navigate(gstrpath1 & "\testexpln.html")

        End If


    End Sub

    ''' <summary>
    ''' Each page that the browser loads has a new Document, so the click handler is bound once the
    ''' page is complete.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        AddHandler WebBrowser1.Document.Click, AddressOf WebBrowser1_click
    End Sub

    ''' <summary>
    ''' Writes the stored markup to tempexpln.html and loads it. The form-closing handler deletes
    ''' this file again.
    ''' </summary>
    Private Sub DisplayHtml(strhtml As String)
        Dim strfilpath As String = gstrpath1 & "\tempexpln.html"
        Dim sw As StreamWriter = New StreamWriter(strfilpath)
        sw.Write(strhtml)
        sw.Close()
        WebBrowser1.Navigate(gstrpath1 & "\tempexpln.html")

    End Sub


    ''' <summary>
    ''' Only a right-click opens popupmenu. It appears at a fixed point 20,20 inside the browser
    ''' control, not at the cursor.
    ''' </summary>
    Private Sub WebBrowser1_click(sender As Object, e As HtmlElementEventArgs)
        If (e.MouseButtonsPressed = Windows.Forms.MouseButtons.Right) Then
            Dim p As Point = New Point(20, 20)
            popupmenu.Show(WebBrowser1, p)

        End If
    End Sub

    ''' <summary>
    ''' Returns the third column of the first row for the current question, or an empty string when
    ''' no row has a stored explanation other than 'NA'.
    ''' </summary>
    Private Function fetch_explnfromtblhtmlpathtable() As String

        Dim strexpln As String = ""
        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("select * from tblhtmlfilepath where qid=? and expln<>'NA'", Connection)
        cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
        Dim rd As OleDb.OleDbDataReader
        rd = cmd.ExecuteReader

        If rd.HasRows Then
            rd.Read()
            strexpln = rd(2)
        End If
        rd.Close()


        Return strexpln


    End Function

    ''' <summary>
    ''' Reads the whole rendered document, including any BackColor edits, and upserts it. A count of
    ''' 0 means an insert; otherwise the question's row is updated.
    ''' </summary>
    Private Sub save_userhighlightedhtmlfile()
        Dim strexpln As String = WebBrowser1.Document.GetElementsByTagName("HTML")(0).OuterHtml

        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("select count(*) from tblhtmlfilepath where qid=?", Connection)
        cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
        Dim rd As OleDb.OleDbDataReader
        rd = cmd.ExecuteReader
        rd.Read()
        If (rd(0) = 0) Then
            cmd = New OleDb.OleDbCommand("insert into tblhtmlfilepath(Qid,expln) values(?,?)", Connection)
            cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
            cmd.Parameters.AddWithValue("@expln", strexpln)
            cmd.ExecuteNonQuery()

        Else
            ' OleDb binds ? parameters by position, not by name, so expln must be added before qid
            ' to match the SQL order.
            cmd = New OleDb.OleDbCommand("update tblhtmlfilepath set expln=? where qid=?", Connection)
            cmd.Parameters.AddWithValue("@expln", strexpln)
            cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
            cmd.ExecuteNonQuery()

        End If
        rd.Close()

    End Sub

    ''' <summary>
    ''' Paints the current selection yellow and then clears the selection. The markup is saved
    ''' immediately, using the same count-then-insert-or-update steps as
    ''' save_userhighlightedhtmlfile.
    ''' </summary>
    Private Sub mnuhighlightext_Click(sender As Object, e As EventArgs) Handles mnuhighlightext.Click

        Dim highlightcolor As String
        highlightcolor = "#FFFF00"
        WebBrowser1.Document.ExecCommand("BackColor", False, highlightcolor)

        WebBrowser1.Document.ExecCommand("Unselect", False, "null")


        Dim strexpln As String = WebBrowser1.Document.GetElementsByTagName("HTML")(0).OuterHtml

        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("select count(*) from tblhtmlfilepath where qid=?", Connection)
        cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
        Dim rd As OleDb.OleDbDataReader
        rd = cmd.ExecuteReader
        rd.Read()
        If (rd(0) = 0) Then
            cmd = New OleDb.OleDbCommand("insert into tblhtmlfilepath(Qid,expln) values(?,?)", Connection)
            cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
            cmd.Parameters.AddWithValue("@expln", strexpln)
            cmd.ExecuteNonQuery()

        Else
            ' Parameter order matters here as well: the positional ? slots take expln first, then
            ' qid.
            cmd = New OleDb.OleDbCommand("update tblhtmlfilepath set expln=? where qid=?", Connection)
            cmd.Parameters.AddWithValue("@expln", strexpln)
            cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
            cmd.ExecuteNonQuery()

        End If
        rd.Close()

    End Sub


    ''' <summary>
    ''' Resets the selection's background to transparent. Nothing is saved here, so the removal is
    ''' stored only when the user closes the form and save_userhighlightedhtmlfile runs.
    ''' </summary>
    Private Sub mnuremovehighlights_Click(sender As Object, e As EventArgs) Handles mnuremovehighlights.Click
        Dim unhighlightcolor As String = "transparent"
        WebBrowser1.Document.ExecCommand("BackColor", False, unhighlightcolor)

        WebBrowser1.Document.ExecCommand("Unselect", False, "null")

    End Sub
End Class

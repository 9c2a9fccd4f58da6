<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Joins the library as the exam program does: a fresh question database from the shipped schema
''' in a folder of its own, modcon's globals set, procto_accdatabase, then the forms.
''' </summary>
Friend Module Harness
    Private ReadOnly shipped As String = Path.GetDirectoryName(GetType(Harness).Assembly.Location)

    ''' <summary>Starts a fresh database holding question qid of the given type and subtype.</summary>
    Friend Sub NewQuestion(ByVal qid As Integer, ByVal questype As String, ByVal quessubtype As String)
        Dim folder As String = Path.Combine(Path.GetTempPath(), "ccst-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        File.Copy(Path.Combine(shipped, "question.txt"), Path.Combine(folder, "question.txt"))
        File.Copy(Path.Combine(shipped, "testexpln.html"), Path.Combine(folder, "testexpln.html"))
        gstrpath = folder
        gstrpath1 = folder
        CurrentQuestionId = qid
        gstrflashcard = ""
        gblnusercorans = True
        gblnuserres = False
        blnflashcardopen = False
        blnrevcoransopen = False
        procto_accdatabase()
        Exec(File.ReadAllText(Path.Combine(shipped, "CCST-Security.sql")))
        Exec("insert into waptypeques values (?, 'wap', 'q', ?, ?, 'corans.png', 'UA')", qid, questype, quessubtype)
    End Sub

    Friend Sub Exec(ByVal sql As String, ByVal ParamArray values() As Object)
        Command(sql, values).ExecuteNonQuery()
    End Sub

    ''' <summary>The first column of each row that a query returns.</summary>
    Friend Function Rows(ByVal sql As String, ByVal ParamArray values() As Object) As List(Of String)
        Dim found As New List(Of String)
        Dim rdr As OleDb.OleDbDataReader = Command(sql, values).ExecuteReader()
        While rdr.Read()
            found.Add(CStr(rdr(0)))
        End While
        rdr.Close()
        Return found
    End Function

    Private Function Command(ByVal sql As String, ByVal values() As Object) As OleDb.OleDbCommand
        Dim cmd As New OleDb.OleDbCommand(sql, Connection)
        For Each value As Object In values
            cmd.Parameters.AddWithValue("?", value)
        Next
        Return cmd
    End Function

    Friend Function UserAnswer() As String
        Return Rows("select userans from waptypeques where qid=?", CurrentQuestionId)(0)
    End Function

    ''' <summary>A wireless row of AP1 for the current question: AnsCor 1 for the correct answer.</summary>
    Friend Sub AddWirelessRow(ByVal netmode As String, ByVal ssid As String, ByVal channel As String, ByVal broadcast As String, ByVal secmode As String, ByVal secpass As String, ByVal anscor As Integer)
        Exec("insert into accpoint_wireless values ('Manual', ?, ?, ?, ?, ?, 'Disable', 'AP1', ?, ?, 1, ?)", netmode, ssid, channel, broadcast, secmode, secpass, CurrentQuestionId, anscor)
    End Sub

    Friend Function OpenAccessPoint() As frmaccesspoint
        Dim frm As New frmaccesspoint
        frm.Show()
        Return frm
    End Function

    Friend Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function
End Module

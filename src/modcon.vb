' Holds global state shared across forms (paths, the database connection, the current question id
' and window-open flags) plus two routines. procto_accdatabase opens the Access database and must
' run before anything that uses Connection. save_useransto_waptable reads the question's type and
' subtype from waptypeques, then reads the user's settings from accpoint_wireless or
' accpoint_macfilter. It joins the selected fields with "#" and writes the result back into
' waptypeques.userans for the current question.
Imports System.Data.OleDb
Public Module modcon
    Public gstrpath As String
    Public gstrpath1 As String
    Public Connection As OleDbConnection
    Public wmacpdeny As String
    Public deviceused As String
    Public CurrentQuestionId As Integer
    Public gblnuserres As Boolean
    Public blnflashcardopen As Boolean
    Public gstrflashcard As String
    Public blnrevcoransopen As Boolean
    Public gblnusercorans As Boolean
    Public Sub procto_accdatabase()
        Try
            ' gstrpath must be set first; the database file name is appended to it after a
            ' backslash, and the Jet 4.0 OLE DB provider is used.
            Connection = New OleDbConnection("provider=microsoft.jet.oledb.4.0;Data Source=" + gstrpath + "\CCST-Security.mdb;Persist Security Info=True;Jet OLEDB:Database Password=YOUR_DATABASE_PASSWORD")
            Connection.Open()
        Catch ex As Exception
        End Try

    End Sub
    Public Sub save_useransto_waptable()
        Dim cmd As OleDbCommand
        Dim rdr As OleDbDataReader
        Dim strtype As String = ""
        Dim strsubtype As String = ""
        Dim strsubtype1 As String = ""
        Dim struserans As String = ""
        Dim bstatus As Boolean
        Dim strcheck As String = ""
        Dim lbldevice As String


        cmd = New OleDbCommand("select * from waptypeques where qid=" + CStr(CurrentQuestionId), Connection)
        rdr = cmd.ExecuteReader()
        ' If no question row exists, strtype stays empty, no branch below matches and nothing is
        ' written.
        If rdr.HasRows Then
            rdr.Read()
            strtype = rdr.Item(3)
            strsubtype = rdr.Item(4)
            strsubtype1 = rdr.Item(1)
        End If
        rdr.Close()

        ' Column 3 selects the table and column 4 selects which fields make up the stored answer.
        If strtype = "accwireless" Then
            If strsubtype = "ssidname" Then
                ' Only the first row the user has set (userstatus yes, AnsCor No) is read; for
                ' ssidname the answer is column 2.
                cmd = New OleDbCommand("select * from accpoint_wireless where qid=" + CStr(CurrentQuestionId) + " and userstatus=yes  and AnsCor =No", Connection)
                rdr = cmd.ExecuteReader()
                If rdr.HasRows Then
                    rdr.Read()
                    struserans = rdr.Item(2)
                End If
                rdr.Close()
                struserans = Trim(struserans)
                ' "UA" is stored when there is no matching row or the value is blank.
                If struserans = "" Then
                    struserans = "UA"


                End If
                ' OLE DB binds ? placeholders by position, so the parameter name is ignored.
                cmd = New OleDbCommand("update waptypeques set userans=? where qid=" + CStr(CurrentQuestionId), Connection)
                cmd.Parameters.AddWithValue("@userans", struserans)
                cmd.ExecuteNonQuery()

            ElseIf strsubtype = "ssidbr" Then

                cmd = New OleDbCommand("select * from accpoint_wireless where qid=" + CStr(CurrentQuestionId) + " and userstatus=yes  and AnsCor =No", Connection)
                rdr = cmd.ExecuteReader()
                If rdr.HasRows Then
                    rdr.Read()
                    ' Same as ssidname except the answer comes from column 4.
                    struserans = rdr.Item(4)
                End If
                rdr.Close()
                struserans = Trim(struserans)
                If struserans = "" Then
                    struserans = "UA"


                End If
                cmd = New OleDbCommand("update waptypeques set userans=? where qid=" + CStr(CurrentQuestionId), Connection)
                cmd.Parameters.AddWithValue("@userans", struserans)
                cmd.ExecuteNonQuery()
            ElseIf strsubtype = "secmode" Then
                Dim strauthtype As String
                Dim strencrtype As String
                cmd = New OleDbCommand("select * from accpoint_wireless where qid=" + CStr(CurrentQuestionId) + " and userstatus=yes  and AnsCor =No", Connection)
                rdr = cmd.ExecuteReader()
                If rdr.HasRows Then
                    rdr.Read()
                    strauthtype = rdr.Item(5)
                    strauthtype = Trim(strauthtype)
                    strencrtype = rdr.Item(8)
                    strencrtype = Trim(strencrtype)

                    ' Columns 5 and 8 are joined as "A#B"; a found row with both fields blank
                    ' yields "#", so "UA" is used only when no row matched.
                    struserans = strauthtype + "#" + strencrtype
                End If
                rdr.Close()
                If struserans = "" Then
                    struserans = "UA"
                End If
                cmd = New OleDbCommand("update waptypeques set userans=? where qid=" + CStr(CurrentQuestionId), Connection)
                cmd.Parameters.AddWithValue("@userans", struserans)
                cmd.ExecuteNonQuery()
            ElseIf strsubtype = "swb" Then

                Dim strnetmode As String
                Dim strencrtype As String
                Dim strchwidth As String
                Dim stroprchnl As String
                cmd = New OleDbCommand("select * from accpoint_wireless where qid=" + CStr(CurrentQuestionId) + " and userstatus=yes  and AnsCor =No", Connection)
                rdr = cmd.ExecuteReader()
                If rdr.HasRows Then
                    rdr.Read()
                    strnetmode = rdr.Item(2)
                    strnetmode = Trim(strnetmode)
                    strencrtype = rdr.Item(4)
                    strencrtype = Trim(strencrtype)
                    strchwidth = rdr.Item(5)
                    strchwidth = Trim(strchwidth)
                    stroprchnl = rdr.Item(8)
                    stroprchnl = Trim(stroprchnl)
                    ' Columns 2, 4, 5 and 8 are joined in that order, for example "a#b#c#d".
                    struserans = strnetmode + "#" + strencrtype + "#" + strchwidth + "#" + stroprchnl

                End If
                rdr.Close()
                struserans = Trim(struserans)
                If struserans = "" Then
                    struserans = "UA"
                End If
                cmd = New OleDbCommand("update waptypeques set userans=? where qid=" + CStr(CurrentQuestionId), Connection)
                cmd.Parameters.AddWithValue("@userans", struserans)
                cmd.ExecuteNonQuery()
            End If
        ElseIf strtype = "accmacfilter" Then

            If strsubtype = "macadd" Then

                ' Unlike the wireless branches, every matching row is read, and rows whose
                ' clientmacaddr is 'NA' are excluded.
                cmd = New OleDbCommand("select * from accpoint_macfilter where qid=" + CStr(CurrentQuestionId) + " and userstatus=yes  and AnsCor =No and clientmacaddr<>'NA'", Connection)
                rdr = cmd.ExecuteReader()
                While rdr.Read
                    lbldevice = rdr.Item(1)
                    lbldevice = Trim(lbldevice)
                    ' The Boolean in column 3 is written as "yes" or "no".
                    bstatus = rdr.Item(3)
                    If bstatus = True Then
                        strcheck = "yes"
                    Else
                        strcheck = "no"
                    End If
                    ' Each row appends device#status#, so two rows give "d1#yes#d2#no#".
                    struserans = struserans + lbldevice + "#" + strcheck + "#"
                End While
                rdr.Close()
                ' With no rows, userans is left as it was; there is no "UA" fallback here.
                If struserans <> "" Then
                    struserans = Trim(struserans)
                    ' Drops the trailing separator: "d1#yes#d2#no#" becomes "d1#yes#d2#no".
                    struserans = Left(struserans, Len(struserans) - 1)
                    cmd = New OleDbCommand("update waptypeques set userans=? where qid=" + CStr(CurrentQuestionId), Connection)
                    cmd.Parameters.AddWithValue("@userans", struserans)
                    cmd.ExecuteNonQuery()
                End If




            End If
        End If


    End Sub
End Module

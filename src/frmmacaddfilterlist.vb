Public Class frmmacaddfilterlist
    ' The device name and MAC address of each listed client device, in the list's order.
    Private ReadOnly devnames As New List(Of String)
    Private ReadOnly macaddresses As New List(Of String)

    Private Sub frmmacaddfilterlist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The learner's AnsCor=No rows are listed when there are any, else the AnsCor=yes rows.
        If fetch_clientdevices(False) = False Then
            fetch_clientdevices(True)
        End If
    End Sub

    ''' <summary>
    ''' Lists the question's client devices, leaving out the access point's own row, whose MAC
    ''' address is 'NA'. Column 3 says whether the device is on the list. Returns whether any was
    ''' found.
    ''' </summary>
    Private Function fetch_clientdevices(ByVal blnanscor As Boolean) As Boolean
        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("select * from accpoint_macfilter where qid=? and userstatus=? and AnsCor=? and clientmacaddr<>?", Connection)
        cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
        cmd.Parameters.AddWithValue("@userstatus", True)
        cmd.Parameters.AddWithValue("@AnsCor", blnanscor)
        cmd.Parameters.AddWithValue("@clientmacaddr", "NA")
        Dim rdr As OleDb.OleDbDataReader = cmd.ExecuteReader
        While rdr.Read
            devnames.Add(rdr(1))
            macaddresses.Add(rdr(2))
            chkclientdevices.Items.Add(devnames.Last & "  " & macaddresses.Last, CBool(rdr(3)))
        End While
        rdr.Close()
        Return devnames.Count > 0
    End Function

    ''' <summary>
    ''' Replaces the learner's rows of the question: the access point's own row holds the Permit
    ''' only / Prevent choice made on frmaccesspoint (wmacpdeny), and each client device's row
    ''' whether it is checked.
    ''' </summary>
    Private Sub butsave_Click(sender As Object, e As EventArgs) Handles butsave.Click
        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("delete from accpoint_macfilter where userstatus=? and AnsCor=? and qid=?", Connection)
        cmd.Parameters.AddWithValue("@userstatus", True)
        cmd.Parameters.AddWithValue("@AnsCor", False)
        cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
        cmd.ExecuteNonQuery()
        insert_macfilterrow(deviceused, "NA", wmacpdeny = "p", wmacpdeny = "d")
        For i As Integer = 0 To devnames.Count - 1
            insert_macfilterrow(devnames(i), macaddresses(i), chkclientdevices.GetItemChecked(i), False)
        Next
        Me.Close()
    End Sub

    Private Sub insert_macfilterrow(ByVal strdevname As String, ByVal strmacaddr As String, ByVal blnpermit As Boolean, ByVal blndeny As Boolean)
        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("insert into accpoint_macfilter(devname,clientmacaddr,macpermit,macdeny,qid,userstatus,AnsCor) values(?,?,?,?,?,?,?)", Connection)
        cmd.Parameters.AddWithValue("@devname", strdevname)
        cmd.Parameters.AddWithValue("@clientmacaddr", strmacaddr)
        cmd.Parameters.AddWithValue("@macpermit", blnpermit)
        cmd.Parameters.AddWithValue("@macdeny", blndeny)
        cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
        cmd.Parameters.AddWithValue("@userstatus", True)
        cmd.Parameters.AddWithValue("@AnsCor", False)
        cmd.ExecuteNonQuery()
    End Sub

    Private Sub butclose_Click(sender As Object, e As EventArgs) Handles butclose.Click
        Me.Close()
    End Sub
End Class

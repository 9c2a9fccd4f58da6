' Saves the access-point basic-setup form into one of two database tables and resets the exercise
' to its starting state. Each save routine turns the form's octet boxes and text fields into
' strings and stores "UA" for any blank or partly filled value. It then looks for the user row
' keyed by deviceused and CurrentQuestionId and either updates that row or inserts a new one with
' userstatus set to true. AddParameters binds the values by position, so its argument order must
' follow the ? markers in each statement. Reset deletes the user rows for the question, restores
' the control defaults, and then reloads the wireless and MAC-filter details.
Partial Public Class frmaccesspoint
    Inherits System.Windows.Forms.Form

    Private Sub save_accpointstaticipconf()
        Dim cmd As OleDb.OleDbCommand
        Dim dtr As OleDb.OleDbDataReader
        Dim subnetmask As String = ""
        Dim gateway As String = ""
        Dim interfacetype As String = "FastEthernet0"
        Dim maxdhcp, clientlease As Integer
        Dim staticdns1, staticdns2, setupstaticip, localipadd, sublocal, startip, macdhcp, macset, rname, hname, dname As String
        setupstaticip = ""
        ' A blank name field is stored as "UA" rather than as an empty string. Every missing value
        ' below uses the same placeholder.
        If txtroutername.Text <> "" Then
            rname = txtroutername.Text
        Else
            rname = "UA"
        End If
        If txthostname.Text <> "" Then
            hname = txthostname.Text
        Else
            hname = "UA"
        End If

        If txtdomainname.Text <> "" Then
            dname = txtdomainname.Text
        Else
            dname = "UA"
        End If
        If txtlocalip1.Text <> "" And txtlocalip2.Text <> "" And txtlocalip3.Text <> "" And txtlocalip4.Text <> "" Then
            localipadd = txtlocalip1.Text & "." & txtlocalip2.Text & "." & txtlocalip3.Text & "." & txtlocalip4.Text
            ' The MAC is the fixed prefix plus a random four-character suffix, for example
            ' "00A0.c914.a3f0". A new suffix is drawn on every save.
            macset = "00A0.c914."
            macset = macset & CreateMacAddr()
        Else
            localipadd = "UA"
            macset = "UA"
        End If
        If cmblocalsubmask.Text <> "" Then
            sublocal = cmblocalsubmask.Text
        Else
            sublocal = "UA"
        End If
        ' With DHCP disabled, every DHCP-dependent string becomes "UA", but maxdhcp and
        ' clientlease keep their Integer default of 0.
        If rdodhcpenable.Checked = True Then
            If DhcpStartIpTextBox.Text <> "" Then
                ' The start address is the label's prefix text with the user's part appended
                ' directly, so no dot is inserted here.
                startip = lbldhcpstartip1.Text & DhcpStartIpTextBox.Text
            Else
                startip = "UA"
            End If
            ' Val reads the leading number and ignores the rest, so "50" gives 50, "12abc" gives
            ' 12 and blank gives 0. The result is then converted to Integer.
            maxdhcp = Val(MaxDhcpUsersTextBox.Text)
            clientlease = Val(txtclientlease.Text)
            macdhcp = "00A0.c914."
            macdhcp = macdhcp & CreateMacAddr()
            If txtsetupstatic1dns1.Text <> "" And txtsetupstatic2dns1.Text <> "" And txtsetupstatic3dns1.Text <> "" And txtsetupstatic4dns1.Text <> "" Then
                staticdns1 = txtsetupstatic1dns1.Text & "." & txtsetupstatic2dns1.Text & "." & txtsetupstatic3dns1.Text & "." & txtsetupstatic4dns1.Text
            Else
                staticdns1 = "UA"
            End If
            If txtstatic1dns2.Text <> "" And txtstatic2dns2.Text <> "" And txtstatic3dns2.Text <> "" And txtstatic4dns2.Text <> "" Then
                staticdns2 = txtstatic1dns2.Text & "." & txtstatic2dns2.Text & "." & txtstatic3dns2.Text & "." & txtstatic4dns2.Text
            Else
                staticdns2 = "UA"
            End If
        Else
            startip = "UA"
            staticdns1 = "UA"
            staticdns2 = "UA"
            macdhcp = "UA"
        End If


        ' The internet IP, mask and gateway are read whatever the DHCP setting, each under the
        ' same all-four-octets rule.
        If txtsetuplocalip1.Text <> "" And txtsetuplocalip2.Text <> "" And txtsetuplocalip3.Text <> "" And txtsetuplocalip4.Text <> "" Then
            setupstaticip = txtsetuplocalip1.Text & "." & txtsetuplocalip2.Text & "." & txtsetuplocalip3.Text & "." & txtsetuplocalip4.Text
        Else
            setupstaticip = "UA"
        End If
        If txtsetupsubmask1.Text <> "" And txtsetupsubmask2.Text <> "" And txtsetupsubmask3.Text <> "" And txtsetupsubmask4.Text <> "" Then
            subnetmask = txtsetupsubmask1.Text & "." & txtsetupsubmask2.Text & "." & txtsetupsubmask3.Text & "." & txtsetupsubmask4.Text
        Else
            subnetmask = "UA"
        End If
        If txtsetupgateway1.Text <> "" And txtsetupgateway2.Text <> "" And txtsetupgateway3.Text <> "" And txtsetupgateway4.Text <> "" Then
            gateway = txtsetupgateway1.Text & "." & txtsetupgateway2.Text & "." & txtsetupgateway3.Text & "." & txtsetupgateway4.Text
        Else
            gateway = "UA"
        End If
        ' Keeps one user row per hostname and question: the row is updated if found, otherwise
        ' inserted.
        cmd = New OleDb.OleDbCommand("select * from accpoint_setup_staticip where hostname=? and qid=? and userstatus=yes", Connection)
        ' deviceused is matched against the hostname column, not against the hostname the user
        ' typed.
        AddParameters(cmd, deviceused, CurrentQuestionId)
        ' The reader only tests whether a row already exists. It stays open through the write and
        ' is closed at the end.
        dtr = cmd.ExecuteReader()
        If dtr.HasRows = True Then
            cmd = New OleDb.OleDbCommand("update accpoint_setup_staticip set internet_ipadd=?,subnetmask=?,def_gateway=?,localip_add=?,local_subnetmask=?,dhcp_startadd=?,max_dhcpusers=?,client_leasetime=?,staticdns1=?,staticdns2=?,interfacetype=?,dhcpmacadd=?,router_macadd=?,router_name=?,host_name=?,domain_name=? where hostname=? and qid=? and userstatus=yes", Connection)
            ' OleDb binds ? markers by position, so the values must follow the SET list and then
            ' the WHERE keys in exactly this order.
            AddParameters(cmd, setupstaticip, subnetmask, gateway, localipadd, sublocal, startip, maxdhcp, clientlease, staticdns1, staticdns2, interfacetype, macdhcp, macset, rname, hname, dname, deviceused, CurrentQuestionId)
            cmd.ExecuteNonQuery()
        Else
            cmd = New OleDb.OleDbCommand("insert into accpoint_setup_staticip(internet_ipadd,subnetmask,def_gateway,localip_add,local_subnetmask,dhcp_startadd,max_dhcpusers,client_leasetime,staticdns1,staticdns2,hostname,interfacetype,dhcpmacadd,router_macadd,router_name,host_name,domain_name,qid,userstatus) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)", Connection)
            ' The column order differs from the update, because hostname (deviceused) sits between
            ' staticdns2 and interfacetype. The final True fills userstatus, which lets later
            ' saves find this row through their userstatus=yes filter.
            AddParameters(cmd, setupstaticip, subnetmask, gateway, localipadd, sublocal, startip, maxdhcp, clientlease, staticdns1, staticdns2, deviceused, interfacetype, macdhcp, macset, rname, hname, dname, CurrentQuestionId, True)
            cmd.ExecuteNonQuery()
        End If
        dtr.Close()
    End Sub
    ''' <summary>
    ''' Writes the DHCP auto-configuration variant to accpoint_setup_autoconfdhcp, using the same
    ''' "UA" placeholder rules as the static-IP save. Here DNS is taken from the Dns1 and Dns2 octet
    ''' boxes.
    ''' </summary>
    Private Sub save_accpointdhcpconf()
        Dim cmd As OleDb.OleDbCommand
        Dim dtr As OleDb.OleDbDataReader
        Dim localipadd, sublocal, startip, staticdns1, staticdns2, macdhcp, macset, interfacetype As String
        Dim maxdhcp, clientlease As Integer
        Dim rname, hname, dname As String
        interfacetype = "FastEthernet0"
        If txtroutername.Text <> "" Then
            rname = txtroutername.Text
        Else
            rname = "UA"
        End If
        If txthostname.Text <> "" Then
            hname = txthostname.Text
        Else
            hname = "UA"
        End If

        If txtdomainname.Text <> "" Then
            dname = txtdomainname.Text
        Else
            dname = "UA"
        End If

        If txtlocalip1.Text <> "" And txtlocalip2.Text <> "" And txtlocalip3.Text <> "" And txtlocalip4.Text <> "" Then
            localipadd = txtlocalip1.Text & "." & txtlocalip2.Text & "." & txtlocalip3.Text & "." & txtlocalip4.Text
            macset = "00A0.c914."
            macset = macset & CreateMacAddr()
        Else
            localipadd = "UA"
            macset = "UA"
        End If
        If cmblocalsubmask.Text <> "" Then
            sublocal = cmblocalsubmask.Text
        Else
            sublocal = "UA"
        End If
        If rdodhcpenable.Checked = True Then
            If DhcpStartIpTextBox.Text <> "" Then
                startip = lbldhcpstartip1.Text & DhcpStartIpTextBox.Text
            Else
                startip = "UA"
            End If
            maxdhcp = Val(MaxDhcpUsersTextBox.Text)
            clientlease = Val(txtclientlease.Text)
            macdhcp = "00A0.c914."
            macdhcp = macdhcp & CreateMacAddr()
            If Dns1Octet1TextBox.Text <> "" And Dns1Octet2TextBox.Text <> "" And Dns1Octet3TextBox.Text <> "" And Dns1Octet4TextBox.Text <> "" Then
                staticdns1 = Dns1Octet1TextBox.Text & "." & Dns1Octet2TextBox.Text & "." & Dns1Octet3TextBox.Text & "." & Dns1Octet4TextBox.Text
            Else
                staticdns1 = "UA"
            End If
            If Dns2Octet1TextBox.Text <> "" And Dns2Octet2TextBox.Text <> "" And Dns2Octet3TextBox.Text <> "" And Dns2Octet4TextBox.Text <> "" Then
                staticdns2 = Dns2Octet1TextBox.Text & "." & Dns2Octet2TextBox.Text & "." & Dns2Octet3TextBox.Text & "." & Dns2Octet4TextBox.Text
            Else
                staticdns2 = "UA"
            End If
        Else
            startip = "UA"
            staticdns1 = "UA"
            staticdns2 = "UA"
            macdhcp = "UA"
        End If
        cmd = New OleDb.OleDbCommand("select * from accpoint_setup_autoconfdhcp where hostname=? and qid=? and userstatus=yes", Connection)
        AddParameters(cmd, deviceused, CurrentQuestionId)
        dtr = cmd.ExecuteReader()
        If dtr.HasRows = True Then
            ' This update leaves dhcpmacadd and router_macadd untouched. The MACs generated above
            ' are therefore stored only when the row is first inserted.
            cmd = New OleDb.OleDbCommand("update accpoint_setup_autoconfdhcp set localip_add=?,local_subnetmask=?,dhcp_startadd=?,max_dhcpusers=?,client_leasetime=?,staticdns1=?,staticdns2=?,interfacetype=?,router_name=?,host_name=?,domain_name=? where hostname=? and qid=? and userstatus=yes", Connection)
            AddParameters(cmd, localipadd, sublocal, startip, maxdhcp, clientlease, staticdns1, staticdns2, interfacetype, rname, hname, dname, deviceused, CurrentQuestionId)
            cmd.ExecuteNonQuery()
        Else
            cmd = New OleDb.OleDbCommand("insert into accpoint_setup_autoconfdhcp(localip_add,local_subnetmask,dhcp_startadd,max_dhcpusers,client_leasetime,staticdns1,staticdns2,hostname,interfacetype,dhcpmacadd,router_macadd,router_name,host_name,domain_name,qid,userstatus) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)", Connection)
            AddParameters(cmd, localipadd, sublocal, startip, maxdhcp, clientlease, staticdns1, staticdns2, deviceused, interfacetype, macdhcp, macset, rname, hname, dname, CurrentQuestionId, True)
            cmd.ExecuteNonQuery()
        End If
        dtr.Close()
    End Sub
    ''' <summary>
    ''' Appends one parameter per value in argument order, and the "?" name plays no part in
    ''' matching. Nothing is sent as an empty string.
    ''' </summary>
    Private Sub AddParameters(ByVal cmd As OleDb.OleDbCommand, ByVal ParamArray values() As Object)
        For Each value As Object In values
            If value Is Nothing Then value = ""
            cmd.Parameters.AddWithValue("?", value)
        Next
    End Sub
    ''' <summary>
    ''' Builds a four-character suffix that alternates a lowercase letter a–f with a digit 0–9, for
    ''' example "a3f0".
    ''' </summary>
    Function CreateMacAddr() As String
        Dim i As Integer
        Dim MACa As String
        MACa = ""
        ' Reseeds the Rnd generator from the system timer before the characters are drawn.
        Randomize()
        For i = 0 To 1
            MACa = MACa & AtoF() & zerotoNine()
        Next
        Return MACa
    End Function
    Function AtoF() As String
        ' Rnd returns a value in [0,1). After scaling, Mod 6 leaves a remainder from 0 up to just
        ' under 6, Int drops the fraction, and adding 97 maps 0–5 to "a" through "f".
        Return Chr(97 + Int(Rnd() * 862150000.0F Mod 6))
    End Function
    Function zerotoNine() As String
        ' Uses the same scheme with Mod 10 and base 48, giving a character from "0" through "9".
        Return Chr(48 + Int(Rnd() * 862150000.0F Mod 10))
    End Function
    Private Sub butflashcard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butflashcard.Click
        ' While the shared flag is set, the button refuses to open a second window. Unless
        ' something clears the flag, the button stays blocked.
        If blnflashcardopen = False Then
            blnflashcardopen = True
            Dim obj = New frmhtmlflashcard
            obj.Show()
        Else
            MsgBox("Already opened")
        End If
    End Sub
    ''' <summary>
    ''' Removes this question's user-entered rows and stored answer, then rebuilds the form from
    ''' defaults and the remaining data.
    ''' </summary>
    Private Sub butreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butreset.Click
        Dim cmd As OleDb.OleDbCommand
        cmd = New OleDb.OleDbCommand("delete * from accpoint_setup_autoconfdhcp where userstatus=yes and qid=" & CurrentQuestionId, Connection)
        cmd.ExecuteNonQuery()
        cmd = New OleDb.OleDbCommand("delete * from accpoint_setup_staticip where userstatus=yes and qid=" & CurrentQuestionId, Connection)
        cmd.ExecuteNonQuery()
        ' In the wireless and MAC-filter tables, only rows with AnsCor=No are removed, so rows
        ' flagged AnsCor=Yes survive a reset.
        cmd = New OleDb.OleDbCommand("delete * from accpoint_wireless where userstatus=yes and AnsCor=No and qid=" & CurrentQuestionId, Connection)
        cmd.ExecuteNonQuery()
        cmd = New OleDb.OleDbCommand("delete * from accpoint_macfilter where userstatus=yes and Anscor=No and qid=" & CurrentQuestionId, Connection)
        cmd.ExecuteNonQuery()
        ' The stored answer goes back to "UA", the same placeholder the save routines use for
        ' unset values.
        cmd = New OleDb.OleDbCommand("update waptypeques set userans='UA' where qid=" & CurrentQuestionId, Connection)
        cmd.ExecuteNonQuery()
        ' Controls are reset only after the deletes, so the two reload calls that follow read the
        ' cleared tables.
        procto_setctlstodefvalues()
        populate_wirelessdet()
        fetch_wireless_macdetails()
    End Sub
    ''' <summary>
    ''' Restores each setup control to its starting value. Octet boxes are blanked, the hostname
    ''' becomes "AP1", and DHCP is turned off with its inputs disabled. Wireless mode is set to
    ''' manual with a preset SSID and channel index 5, and the MAC-filter and WEP controls are
    ''' hidden.
    ''' </summary>
    Private Sub procto_setctlstodefvalues()
        cmbbasicsetup.SelectedIndex = 0
        txtsetuplocalip1.Text = ""
        txtsetuplocalip2.Text = ""
        txtsetuplocalip3.Text = ""
        txtsetuplocalip4.Text = ""
        txtsetupsubmask1.Text = ""
        txtsetupsubmask2.Text = ""
        txtsetupsubmask3.Text = ""
        txtsetupsubmask4.Text = ""
        txtsetupgateway1.Text = ""
        txtsetupgateway2.Text = ""
        txtsetupgateway3.Text = ""
        txtsetupgateway4.Text = ""

        txtsetupstatic1dns1.Text = ""
        txtsetupstatic2dns1.Text = ""
        txtsetupstatic3dns1.Text = ""
        txtsetupstatic4dns1.Text = ""
        txtstatic1dns2.Text = ""
        txtstatic2dns2.Text = ""
        txtstatic3dns2.Text = ""
        txtstatic4dns2.Text = ""
        txtstatic1dns3.Text = ""
        txtstatic2dns3.Text = ""
        txtstatic3dns3.Text = ""
        txtstatic4dns3.Text = ""

        txtroutername.Text = ""
        txthostname.Text = "AP1" 'this should get filled by default
        txtdomainname.Text = ""
        txtlocalip1.Text = ""
        txtlocalip2.Text = ""
        txtlocalip3.Text = ""
        txtlocalip4.Text = ""
        cmblocalsubmask.SelectedIndex = 0
        rdodhcpdisable.Checked = True
        DhcpStartIpTextBox.Text = ""
        DhcpStartIpTextBox.Enabled = False
        MaxDhcpUsersTextBox.Text = ""
        MaxDhcpUsersTextBox.Enabled = False
        ' Assigning the number 0 relies on implicit conversion and displays "0", unlike the blank
        ' DHCP fields around it.
        txtclientlease.Text = 0
        txtclientlease.Enabled = False
        Dns1Octet1TextBox.Text = ""
        Dns1Octet2TextBox.Text = ""
        Dns1Octet3TextBox.Text = ""
        Dns1Octet4TextBox.Text = ""
        Dns2Octet1TextBox.Text = ""
        Dns2Octet2TextBox.Text = ""
        Dns2Octet3TextBox.Text = ""
        Dns2Octet4TextBox.Text = ""
        Dns3Octet1TextBox.Text = ""
        Dns3Octet2TextBox.Text = ""
        Dns3Octet3TextBox.Text = ""
        Dns3Octet4TextBox.Text = ""
        rdowiremanual.Checked = True
        txtssidname.Text = ""
        txtssidname.Text = "Velvobex"
        cmbwirelesschannel.SelectedIndex = 5
        rdossidenable.Checked = True
        rdowiremacdisable.Checked = True
        lblmacprevent.Visible = False
        lblmacpermit.Visible = False
        buteditmacfilter.Visible = False
        rdomacprevent.Visible = False
        lblmacprevent1.Visible = False
        lblmacpermit1.Visible = False
        rdomacpermit.Visible = False
        cmbsecmode.SelectedIndex = 0
        lblweppassword.Visible = False
        txtweppassword.Visible = False
        txtweppassword.Text = ""

    End Sub
    ''' <summary>
    ''' Uses the same single-window guard as the flashcard button, here with the blnrevcoransopen
    ''' flag.
    ''' </summary>
    Private Sub butshowans_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butshowans.Click
        If blnrevcoransopen = False Then
            blnrevcoransopen = True
            Dim obj As New frmrevcorans
            obj.Show()
        Else
            MsgBox("Already opened")
        End If

    End Sub
    Private Sub txtssidname_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtssidname.KeyPress
        ' Letters, digits, whitespace and control keys such as Backspace pass through. Any other
        ' typed character, such as punctuation, is discarded before it reaches the box. Pasted
        ' text is not checked by this handler.
        If Char.IsDigit(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsControl(e.KeyChar) Or Char.IsWhiteSpace(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub cmbwirelesschannel_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbwirelesschannel.KeyPress
        ' Every typed character is swallowed, so the channel can only be changed from the list,
        ' never by typing a value.
        e.Handled = True
    End Sub
End Class

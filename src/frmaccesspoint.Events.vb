' Drives the access point form: switching between its basic-setup and wireless layouts, loading
' the learner's stored wireless and MAC filter answers, and writing the wireless answer back
' through the shared Connection. Every query is keyed on deviceused and CurrentQuestionId, and the
' form's Load handler sets deviceused to "AP1" first. The texts that butwireless_Click gives the
' switch buttons decide which branch each button's Click handler takes, because those handlers
' dispatch on the exact caption. Reads take the learner's AnsCor=No row and fall back to the
' AnsCor=yes row. Empty SSID and password fields are stored as "UA", and readers turn "UA" back
' into empty text.
Partial Class frmaccesspoint
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes the fifteen DHCP inputs editable: start IP, lease, max users and twelve DNS octet
    ''' boxes. disabledhcpcontrols is the mirror of this method, and rdodhcpenable/rdodhcpdisable
    ''' repeat the same list inline, so adding a DHCP field means changing all four places.
    ''' </summary>
    Private Sub enabledhcpcontrols()
        Me.DhcpStartIpTextBox.ReadOnly = False
        Me.txtclientlease.ReadOnly = False
        Me.MaxDhcpUsersTextBox.ReadOnly = False
        Me.Dns1Octet1TextBox.ReadOnly = False
        Me.Dns1Octet2TextBox.ReadOnly = False
        Me.Dns1Octet3TextBox.ReadOnly = False
        Me.Dns1Octet4TextBox.ReadOnly = False
        Me.Dns2Octet1TextBox.ReadOnly = False
        Me.Dns2Octet2TextBox.ReadOnly = False
        Me.Dns2Octet3TextBox.ReadOnly = False
        Me.Dns2Octet4TextBox.ReadOnly = False
        Me.Dns3Octet1TextBox.ReadOnly = False
        Me.Dns3Octet2TextBox.ReadOnly = False
        Me.Dns3Octet3TextBox.ReadOnly = False
        Me.Dns3Octet4TextBox.ReadOnly = False
    End Sub
    ''' <summary>
    ''' Sets the same fifteen boxes read-only as enabledhcpcontrols. The boxes keep their text and
    ''' only stop accepting edits.
    ''' </summary>
    Private Sub disabledhcpcontrols()
        Me.DhcpStartIpTextBox.ReadOnly = True
        Me.txtclientlease.ReadOnly = True
        Me.MaxDhcpUsersTextBox.ReadOnly = True
        Me.Dns1Octet1TextBox.ReadOnly = True
        Me.Dns1Octet2TextBox.ReadOnly = True
        Me.Dns1Octet3TextBox.ReadOnly = True
        Me.Dns1Octet4TextBox.ReadOnly = True
        Me.Dns2Octet1TextBox.ReadOnly = True
        Me.Dns2Octet2TextBox.ReadOnly = True
        Me.Dns2Octet3TextBox.ReadOnly = True
        Me.Dns2Octet4TextBox.ReadOnly = True
        Me.Dns3Octet1TextBox.ReadOnly = True
        Me.Dns3Octet2TextBox.ReadOnly = True
        Me.Dns3Octet3TextBox.ReadOnly = True
        Me.Dns3Octet4TextBox.ReadOnly = True
    End Sub
    ''' <summary>
    ''' The captions set here must match, character for character, the Case strings in
    ''' SwitchButton1_Click, SwitchButton2_Click and SwitchButton3_Click. With any other caption,
    ''' those handlers do nothing.
    ''' </summary>
    Private Sub butwireless_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butwireless.Click
        SwitchButton1.Text = "Basic Wireless Settings"
        SwitchButton2.Text = "Wireless Security"
        SwitchButton3.Text = "Wireless MAC Filter"
        SwitchButton4.Text = "Advanced Wireless" & vbCrLf & "   Settings"
        lbltext.Text = "Wireless"
        basicsetuptablepanellayout.Visible = False
        wirelesstablepanellayout.Visible = True
        ' The two rows swap sizes to follow which layout is shown. The visible one gets a percent
        ' height and the other shrinks to 3 pixels. This path uses 65 percent, while
        ' SwitchButton1_Click uses 70.
        TableLayoutPanel1.RowStyles(2).SizeType = SizeType.Absolute
        TableLayoutPanel1.RowStyles(2).Height = 3
        TableLayoutPanel1.RowStyles(3).SizeType = SizeType.Percent
        TableLayoutPanel1.RowStyles(3).Height = 65
        ' The buttons are enabled because they lead to the wireless sub-pages this tab offers.
        SwitchButton2.Enabled = True
        SwitchButton3.Enabled = True
        SwitchButton4.Enabled = True
        ' Reloads the stored wireless values every time the tab opens, so edits not yet saved on
        ' the basic wireless panel are replaced.
        defwireless_settings()
        ' The active top-level tab is shown in CornflowerBlue and the other three in GrayText. Any
        ' new tab button needs the same pair of colour lines in each tab handler.
        butsetup.BackColor = Color.FromKnownColor(KnownColor.GrayText)
        butwireless.BackColor = Color.CornflowerBlue
        butsecurity.BackColor = Color.FromKnownColor(KnownColor.GrayText)
        butapplgam.BackColor = Color.FromKnownColor(KnownColor.GrayText)
    End Sub
    ''' <summary>
    ''' Shows only the basic wireless panel and resets its inputs to defaults, then overwrites them
    ''' from the database when a matching row exists.
    ''' </summary>
    Private Sub defwireless_settings()
        Me.lblwifisetup.Visible = True
        Me.lblwifisetup.Text = "Wi -Fi Protected setup"
        Me.panelbasicwireset.Visible = True
        Me.panwiresecmode.Visible = False
        Me.panelwirelessmacfilter1.Visible = False
        ' The default is item index 5, so the combo must hold at least six items or this line
        ' throws. A stored row replaces it through Text further down.
        Me.cmbwirelesschannel.SelectedIndex = 5
        rdowiremanual.Checked = True
        ' The learner's AnsCor=No row is read when there is one, else the AnsCor=yes row; only the
        ' first row is read. Columns 1 to 4 are taken by ordinal as network mode, SSID, channel and
        ' broadcast, so changing the table's column order changes what lands in each control.
        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("select * from accpoint_wireless where hostname='" & deviceused & "' and qid= " & CurrentQuestionId & " and userstatus=yes and AnsCor=No", Connection)
        Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
        If Not dr.HasRows Then
            dr.Close()
            ' OleDb binds ? parameters by position and ignores the names, so hostname must be
            ' added before qid.
            cmd = New OleDb.OleDbCommand("select * from accpoint_wireless where hostname=? and qid=? and userstatus=yes and AnsCor=yes", Connection)
            cmd.Parameters.AddWithValue("@hostname", deviceused)
            cmd.Parameters.AddWithValue("@qid", CurrentQuestionId)
            dr = cmd.ExecuteReader
        End If
        If dr.HasRows Then
            dr.Read()
            Me.txtwirenetwmode.Text = dr(1)
            txtssidname.Text = dr(2)
            ' An empty SSID is saved as "UA" in butwirelesssave_Click, so the placeholder is
            ' mapped back to an empty box here.
            If Me.txtssidname.Text = "UA" Then
                txtssidname.Text = ""
            End If
            cmbwirelesschannel.Text = dr(3)
            ' Only the exact strings "Enable" and "Disable" change a radio button. Any other value
            ' leaves the broadcast choice as it was.
            Dim ssidbrdcst As String = dr(4)
            If ssidbrdcst = "Enable" Then
                Me.rdossidenable.Checked = True
            ElseIf ssidbrdcst = "Disable" Then
                Me.rdossiddisable.Checked = True
            End If
        End If
        ' Closes whichever reader is current. On the fallback path the first reader was already
        ' closed before cmd was replaced.
        dr.Close()
    End Sub
    ''' <summary>
    ''' Only a user-initiated close is checked. If blnflashcardopen is True, the close is cancelled
    ''' and the form stays open. Every other close reason is let through untouched.
    ''' </summary>
    Private Sub frmaccesspoint_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            Case CloseReason.UserClosing
                If blnflashcardopen = True Then
                    MsgBox("Please close all the opened windows before exiting the main window")
                    e.Cancel = True
                End If

            Case Else
                'do nothing

        End Select
    End Sub
    Private Sub frmaccesspoint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' deviceused must be set before the reads below, because every query in this form filters
        ' on it.
        deviceused = "AP1"
        Me.cmblocalsubmask.SelectedIndex = 0
        defsettingonformload()
        populatesetupinfo_fromautodhcpaccpointtable()
        populate_wirelessdet()
        ' This runs after the populate calls, so whatever broadcast choice they made, this radio
        ' ends up checked.
        rdossidenable.Checked = True
        ' gblnuserres True turns off saving and resetting. The four branches below cover every
        ' combination of gblnusercorans and gblnuserres. The answer button is enabled exactly when
        ' gblnusercorans is True, and gblnuserres alone picks its caption. For example, True and
        ' True gives an enabled "View Correct Answer".
        If gblnuserres = True Then
            butwirelesssave.Enabled = False
            butreset.Enabled = False
        Else
            butwirelesssave.Enabled = True
            butreset.Enabled = True
        End If
        butflashcard.Visible = False
        ' The flashcard button appears only when gstrflashcard holds text.
        If gstrflashcard <> "" Then
            butflashcard.Visible = True
        End If
        If gblnusercorans = True And gblnuserres = False Then
            butshowans.Enabled = True
            butshowans.Text = "Show Answer"
        ElseIf gblnusercorans = True And gblnuserres = True Then
            butshowans.Enabled = True
            butshowans.Text = "View Correct Answer"
        ElseIf gblnusercorans = False And gblnuserres = False Then
            butshowans.Enabled = False
            butshowans.Text = "Show Answer"
        ElseIf gblnusercorans = False And gblnuserres = True Then
            butshowans.Enabled = False
            butshowans.Text = "View Correct Answer"
        End If
    End Sub
    ''' <summary>
    ''' Clears learner rows (userstatus=yes) from five tables, and every row from dhcpserver_tbl and
    ''' dhcp_userlogin. None of the deletes filter by qid or hostname, so this affects all questions
    ''' and devices. Each delete commits on its own, so a failure partway leaves the earlier tables
    ''' already emptied.
    ''' </summary>
    Private Sub delete_wirelesstabledet()
        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("delete * from pcipv4prop where userstatus=yes", Connection)
        cmd.ExecuteNonQuery()
        cmd = New OleDb.OleDbCommand("delete * from pcwirelessconf where userstatus=yes", Connection)
        cmd.ExecuteNonQuery()
        cmd = New OleDb.OleDbCommand("delete * from accpoint_setup_autoconfdhcp where userstatus=yes", Connection)
        cmd.ExecuteNonQuery()
        cmd = New OleDb.OleDbCommand("delete * from accpoint_setup_staticip where userstatus=yes", Connection)
        cmd.ExecuteNonQuery()
        cmd = New OleDb.OleDbCommand("delete * from accpoint_wireless where userstatus=yes", Connection)
        cmd.ExecuteNonQuery()
        cmd = New OleDb.OleDbCommand("delete * from dhcpserver_tbl", Connection)
        cmd.ExecuteNonQuery()
        cmd = New OleDb.OleDbCommand("delete * from accpoint_macfilter where userstatus=yes", Connection)
        cmd.ExecuteNonQuery()
        cmd = New OleDb.OleDbCommand("delete * from dhcp_userlogin", Connection)
        cmd.ExecuteNonQuery()
    End Sub
    ''' <summary>
    ''' Dispatches on the caption. The "DDNS" case does nothing, and "Wireless Security" opens the
    ''' security panel.
    ''' </summary>
    Private Sub SwitchButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SwitchButton2.Click
        Select Case SwitchButton2.Text
            Case "DDNS"
            Case "Wireless Security"
                ctlendisin_wireless_secmode()
        End Select
    End Sub
    ''' <summary>
    ''' "Basic Setup" gives row 2 the 70 percent height. "Basic Wireless Settings" gives it to row 3
    ''' and also reloads the stored wireless values. Any other caption does nothing.
    ''' </summary>
    Private Sub SwitchButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SwitchButton1.Click
        Select Case SwitchButton1.Text
            Case "Basic Setup"
                basicsetuptablepanellayout.Visible = True
                wirelesstablepanellayout.Visible = False
                TableLayoutPanel1.RowStyles(2).SizeType = SizeType.Percent
                TableLayoutPanel1.RowStyles(2).Height = 70
                TableLayoutPanel1.RowStyles(3).SizeType = SizeType.Absolute
                TableLayoutPanel1.RowStyles(3).Height = 3
            Case "Basic Wireless Settings"
                basicsetuptablepanellayout.Visible = False
                wirelesstablepanellayout.Visible = True
                TableLayoutPanel1.RowStyles(2).SizeType = SizeType.Absolute
                TableLayoutPanel1.RowStyles(2).Height = 3
                TableLayoutPanel1.RowStyles(3).SizeType = SizeType.Percent
                TableLayoutPanel1.RowStyles(3).Height = 70
                defwireless_settings()
        End Select


    End Sub
    ''' <summary>
    ''' "MAC Address Clone" does nothing. "Wireless MAC Filter" opens the MAC filter panel and loads
    ''' its stored mode.
    ''' </summary>
    Private Sub SwitchButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SwitchButton3.Click
        Select Case SwitchButton3.Text
            Case "MAC Address Clone"
            Case "Wireless MAC Filter"
                ctlendisin_wireless_macfilter()
        End Select
    End Sub
    ''' <summary>
    ''' Shows only the MAC filter panel, pinned at (5,5). It clears both permit/prevent radios so
    ''' that, if no stored row is found, neither one stays checked from earlier.
    ''' </summary>
    Private Sub ctlendisin_wireless_macfilter()
        Me.lblwifisetup.Visible = True
        Me.lblwifisetup.Text = "Wireless MAC Filter"
        Me.lblnetmode.Visible = True
        Me.lblnetmode.Text = "More.."
        Me.lblweppassword.Visible = False
        Me.txtweppassword.Visible = False
        Me.panelbasicwireset.Visible = False
        Me.panwiresecmode.Visible = False
        Me.panelwirelessmacfilter1.Visible = True
        Me.panelwirelessmacfilter1.Location = New Point(5, 5)
        rdomacpermit.Checked = False
        rdomacprevent.Checked = False

        fetch_wireless_macdetails()
    End Sub
    ''' <summary>
    ''' Uses the same No-then-yes fallback as defwireless_settings, but matches on devname instead
    ''' of hostname and reads only the first row. Column 3 is the permit flag and column 4 the deny
    ''' flag. Deny is applied second, so it wins: a row with permit=True and deny=True checks
    ''' rdomacprevent.
    ''' </summary>
    Private Sub fetch_wireless_macdetails()
        Dim cmd As OleDb.OleDbCommand
        Dim drwireless_macfilter As OleDb.OleDbDataReader
        Me.rdomacpermit.Checked = False
        Me.rdomacprevent.Checked = False
        cmd = New OleDb.OleDbCommand("select * from accpoint_macfilter where devname='" & deviceused & "' and qid=" & CurrentQuestionId & " and userstatus=yes and AnsCor=No" _
                                    , Connection)
        drwireless_macfilter = cmd.ExecuteReader
        If drwireless_macfilter.HasRows Then
            drwireless_macfilter.Read()
            Dim blnpermit As Boolean = drwireless_macfilter(3)
            Dim blndeny As Boolean = drwireless_macfilter(4)
            If blnpermit = True Then
                Me.rdomacpermit.Checked = True
                Me.rdomacprevent.Checked = False
            End If
            If blndeny = True Then
                Me.rdomacpermit.Checked = False
                Me.rdomacprevent.Checked = True
            End If
            drwireless_macfilter.Close()
        ElseIf Not drwireless_macfilter.HasRows Then
            cmd = New OleDb.OleDbCommand("select * from accpoint_macfilter where devname='" & deviceused & "' and qid=" & CurrentQuestionId & " and userstatus=yes and AnsCor=yes" _
                           , Connection)
            Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                Dim blnpermit As Boolean = dr(3)
                Dim blndeny As Boolean = dr(4)
                If blnpermit = True Then
                    Me.rdomacpermit.Checked = True
                    Me.rdomacprevent.Checked = False
                End If
                If blndeny = True Then
                    Me.rdomacpermit.Checked = False
                    Me.rdomacprevent.Checked = True
                End If
            End If
            dr.Close()

        End If
        ' On the fallback path the first reader stays open while the second query runs, and it is
        ' closed only here.
        drwireless_macfilter.Close()
    End Sub
    ''' <summary>
    ''' Shows only the security panel and sets the password row from the current combo choice.
    ''' Unlike cmbsecmode_SelectedIndexChanged, it does not load a stored password from the
    ''' database.
    ''' </summary>
    Private Sub ctlendisin_wireless_secmode()
        Me.lblwifisetup.Visible = True
        Me.lblwifisetup.Text = "Wireless Security"
        Me.lblnetmode.Visible = True
        Me.lblnetmode.Text = "Security Mode : You" & vbCrLf _
            & "may choose" & vbCrLf _
            & "from disable," & vbCrLf _
            & "WEP,WPA2 - PSK" & vbCrLf _
            & "All devices on your" & vbCrLf _
            & "network must use the" & vbCrLf _
            & "same security mode" & vbCrLf _
            & "to communicate"
        Me.lblweppassword.Visible = False
        Me.txtweppassword.Visible = False
        Me.panwiresecmode.Visible = True
        Me.panwiresecmode.Location = New Point(5, 5)
        Me.panelbasicwireset.Visible = False
        Me.panelwirelessmacfilter1.Visible = False
        ' When nothing is selected, the password label and box stay hidden from the lines above.
        If cmbsecmode.Text <> "" Then
            ' These strings must match the combo items exactly, including the spaces in "WPA2 -
            ' PSK".
            If Me.cmbsecmode.SelectedItem = "Disabled" Then
                Me.lblweppassword.Visible = False
                Me.txtweppassword.Visible = False
                'check wep
            ElseIf Me.cmbsecmode.SelectedItem = "WEP" Then
                Me.lblweppassword.Visible = True
                Me.lblweppassword.Text = "Password :"
                Me.txtweppassword.Visible = True
                Me.txtweppassword.Focus()
            ElseIf Me.cmbsecmode.SelectedItem = "WPA2 - PSK" Then
                Me.lblweppassword.Visible = True
                Me.lblweppassword.Text = "Pass Phrase"
                Me.txtweppassword.Visible = True
                Me.txtweppassword.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Closes without saving. FormClosing still runs, and it can cancel the close while a flashcard
    ''' window is open.
    ''' </summary>
    Private Sub butwirelesscancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butwirelesscancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Hides the seven MAC filter controls. The handler does not test Checked, so it runs on both
    ''' checking and unchecking.
    ''' </summary>
    Private Sub rdowiremacdisable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdowiremacdisable.CheckedChanged
        lblmacprevent.Visible = False
        lblmacpermit.Visible = False
        buteditmacfilter.Visible = False
        rdomacprevent.Visible = False
        lblmacprevent1.Visible = False
        lblmacpermit1.Visible = False
        rdomacpermit.Visible = False
    End Sub
    ''' <summary>
    ''' Shows the same seven controls that rdowiremacdisable_CheckedChanged hides. Like that
    ''' handler, it runs on any change to Checked.
    ''' </summary>
    Private Sub rdowiremacenable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdowiremacenable.CheckedChanged
        lblmacprevent.Visible = True
        lblmacpermit.Visible = True
        buteditmacfilter.Visible = True
        rdomacprevent.Visible = True
        lblmacprevent1.Visible = True
        lblmacpermit1.Visible = True
        rdomacpermit.Visible = True

    End Sub
    ''' <summary>
    ''' Passes the chosen mode to frmmacaddfilterlist through the shared wmacpdeny: "p" for permit,
    ''' "d" for prevent. If neither radio is checked, wmacpdeny keeps its previous value. The list
    ''' form opens modeless, so this form stays usable behind it.
    ''' </summary>
    Private Sub buteditmacfilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buteditmacfilter.Click
        If rdomacpermit.Checked = True Then
            wmacpdeny = "p"
        ElseIf rdomacprevent.Checked = True Then
            wmacpdeny = "d"
        End If
        Dim mfl As frmmacaddfilterlist = New frmmacaddfilterlist
        mfl.Show()
    End Sub
    Private Sub cmbbasicsetup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbbasicsetup.SelectedIndexChanged
        If cmbbasicsetup.SelectedIndex > -1 Then
            ' For DHCP, the router IP panel sits at the top and the DHCP panel below it at y=357.
            If cmbbasicsetup.SelectedItem = "Automatic Configuration - DHCP" Then
                panelrouterip.Visible = True
                panelrouterip.Location = New Point(19, 31)
                panelautodhcpip.Visible = True
                panelautodhcpip.Location = New Point(19, 357)
                panelstaticip.Visible = False
            ElseIf cmbbasicsetup.SelectedItem = "Static IP" Then
                panelstaticip.Visible = True
                txtstatic4dns3.MaxLength = 3
                panelstaticip.Location = New Point(19, 31)
                panelrouterip.Visible = True
                panelautodhcpip.Visible = False
                panelrouterip.Location = New Point(19, 185)
                pannetsetup.Left = 3
                pannetsetup.Top = 170
                lblrouteip.Left = 115
                lblrouteip.Top = pannetsetup.Top + pannetsetup.Height + 25
                DhcpServerDescriptionLabel.Left = 7
                DhcpServerDescriptionLabel.Top = lblrouteip.Top + lblrouteip.Height + 25
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns the form into stored values before writing. An empty channel becomes "6- 2.437GHz".
    ''' Broadcast and MAC filter are "Disable" unless their Enable radio is checked. Security mode
    ''' is "Disable" for both "Disabled" and an empty combo. An empty password or SSID becomes "UA".
    ''' </summary>
    Private Sub butwirelesssave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butwirelesssave.Click
        Dim basicsetup As String = ""
        Dim broadcasting As String = ""
        Dim wepphrase As String = ""
        Dim securitymode As String = ""
        Dim macfilter As String = ""
        Dim netname As String = ""
        Dim netchanel As String = ""
        ' The DHCP configuration is saved first, then the Static IP page when that type is chosen,
        ' then the wireless row is replaced.
        save_accpointdhcpconf()
        If cmbbasicsetup.SelectedItem = "Static IP" Then save_accpointstaticipconf()
        ' wireless_conf is always stored as "Manual", whatever the form shows.
        basicsetup = "Manual"
        netchanel = cmbwirelesschannel.Text
        If netchanel = "" Then
            netchanel = "6- 2.437GHz"
        End If
        If rdossidenable.Checked = True Then
            broadcasting = "Enable"
        ElseIf rdossiddisable.Checked = True Then
            broadcasting = "Disable"
        Else
            broadcasting = "Disable"
        End If
        securitymode = cmbsecmode.Text
        If securitymode = "Disabled" Then
            securitymode = "Disable"
        End If
        If securitymode = "" Then
            securitymode = "Disable"
        End If
        ' The password box is read whatever security mode is chosen, so text left in it after
        ' switching to "Disabled" is still stored.
        If Me.txtweppassword.Text <> "" Then
            wepphrase = txtweppassword.Text
        Else
            wepphrase = "UA"
        End If
        If rdowiremacenable.Checked = True Then
            macfilter = "Enable"
        ElseIf rdowiremacdisable.Checked = True Then
            macfilter = "Disable"
        Else
            macfilter = "Disable"
        End If
        netname = Me.txtssidname.Text
        netname = IIf(netname = "", "UA", netname)
        ' The delete filters on qid, userstatus and AnsCor but not hostname, so it removes this
        ' question's AnsCor=No learner rows for every device before the single insert.
        Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("delete * from accpoint_wireless where userstatus=yes and AnsCor=No and qid=" & CurrentQuestionId, Connection)
        cmd.ExecuteNonQuery()
        ' The nine ? markers are bound by position, so the AddWithValue calls must follow the
        ' column list order. qid, userstatus and AnsCor are concatenated in; True and False render
        ' as the text "True" and "False".
        cmd = New OleDb.OleDbCommand("insert into accpoint_wireless(wireless_conf,wireless_netmode,wireless_netname,wireless_channel,wireless_broadcast,wireless_secmode,wireless_macfilter,hostname,wireless_secpass,qid,userstatus,AnsCor) values(?,?,?,?,?,?,?,?,?," _
                                       & CurrentQuestionId & "," & True & "," & False & ")", Connection)
        cmd.Parameters.AddWithValue("@wireless_conf", basicsetup)
        cmd.Parameters.AddWithValue("@wireless_netmode", txtwirenetwmode.Text)
        cmd.Parameters.AddWithValue("@wireless_netname", netname)
        cmd.Parameters.AddWithValue("@wireless_channel", netchanel)
        cmd.Parameters.AddWithValue("@wireless_broadcast", broadcasting)
        cmd.Parameters.AddWithValue("@wireless_secmode", securitymode)
        cmd.Parameters.AddWithValue("@wireless_macfilter", macfilter)
        cmd.Parameters.AddWithValue("@hostname", deviceused)
        cmd.Parameters.AddWithValue("@wireless_secpass", wepphrase)
        cmd.ExecuteNonQuery()
        ' The wait cursor stays up over save_useransto_waptable and a fixed two-second pause on
        ' the UI thread. Only then is the cursor restored and the form closed.
        Cursor = Cursors.WaitCursor

        save_useransto_waptable()

        System.Threading.Thread.Sleep(2000)
        Cursor = Cursors.Default
        Me.Close()
    End Sub
    ''' <summary>
    ''' Swallowing every key means cmbsecmode.Text changes only through list selection. That keeps
    ''' it to a list item or empty, which is what the security mode mapping in butwirelesssave_Click
    ''' relies on.
    ''' </summary>
    Private Sub cmbsecmode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbsecmode.KeyPress
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Choosing WEP or WPA2 - PSK shows the password row and fills it from the first learner row
    ''' stored with that mode, with no AnsCor filter. "UA" or no row gives an empty box. Choosing
    ''' "Disabled" hides the box without clearing its text.
    ''' </summary>
    Private Sub cmbsecmode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbsecmode.SelectedIndexChanged
        If Me.cmbsecmode.SelectedIndex > -1 Then
            If Me.cmbsecmode.SelectedItem = "Disabled" Then
                Me.lblweppassword.Visible = False
                Me.txtweppassword.Visible = False
                'check wep
            ElseIf Me.cmbsecmode.SelectedItem = "WEP" Then
                Me.lblweppassword.Visible = True
                Me.lblweppassword.Text = "Password :"
                Me.txtweppassword.Visible = True
                Me.txtweppassword.Focus()
                Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("select * from accpoint_wireless where hostname='" & deviceused _
                                                         & "' and qid= " & CurrentQuestionId & " and userstatus=yes and wireless_secmode='WEP'", Connection)
                Dim drwep As OleDb.OleDbDataReader
                drwep = cmd.ExecuteReader
                If drwep.HasRows Then
                    drwep.Read()
                    ' Column 8 is read by ordinal as the stored password, so the table's column
                    ' order must keep it there.
                    Me.txtweppassword.Text = drwep(8)
                    If Me.txtweppassword.Text = "UA" Then
                        Me.txtweppassword.Text = ""
                    End If
                Else
                    Me.txtweppassword.Text = ""
                End If
                drwep.Close()
            ElseIf Me.cmbsecmode.SelectedItem = "WPA2 - PSK" Then
                Me.lblweppassword.Visible = True
                Me.lblweppassword.Text = "Pass Phrase"
                Me.txtweppassword.Visible = True
                Me.txtweppassword.Focus()
                Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand("select * from accpoint_wireless where hostname='" & deviceused _
                                                          & "' and qid= " & CurrentQuestionId & " and userstatus=yes and wireless_secmode='WPA2 - PSK'", Connection)
                Dim drwa2psk As OleDb.OleDbDataReader
                drwa2psk = cmd.ExecuteReader
                If drwa2psk.HasRows Then
                    drwa2psk.Read()
                    Me.txtweppassword.Text = drwa2psk(8)
                    If Me.txtweppassword.Text = "UA" Then
                        Me.txtweppassword.Text = ""
                    End If
                Else
                    Me.txtweppassword.Text = ""
                End If
                drwa2psk.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does the same work as disabledhcpcontrols, inline, and only when this radio becomes checked.
    ''' </summary>
    Private Sub rdodhcpdisable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdodhcpdisable.CheckedChanged
        If Me.rdodhcpdisable.Checked = True Then
            Me.DhcpStartIpTextBox.ReadOnly = True
            Me.txtclientlease.ReadOnly = True
            Me.MaxDhcpUsersTextBox.ReadOnly = True
            Me.Dns1Octet1TextBox.ReadOnly = True
            Me.Dns1Octet2TextBox.ReadOnly = True
            Me.Dns1Octet3TextBox.ReadOnly = True
            Me.Dns1Octet4TextBox.ReadOnly = True
            Me.Dns2Octet1TextBox.ReadOnly = True
            Me.Dns2Octet2TextBox.ReadOnly = True
            Me.Dns2Octet3TextBox.ReadOnly = True
            Me.Dns2Octet4TextBox.ReadOnly = True
            Me.Dns3Octet1TextBox.ReadOnly = True
            Me.Dns3Octet2TextBox.ReadOnly = True
            Me.Dns3Octet3TextBox.ReadOnly = True
            Me.Dns3Octet4TextBox.ReadOnly = True
        End If
    End Sub
    ''' <summary>
    ''' Does the same work as enabledhcpcontrols, inline, and only when this radio becomes checked.
    ''' Unchecking changes nothing, because the paired handler takes care of that side.
    ''' </summary>
    Private Sub rdodhcpenable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdodhcpenable.CheckedChanged
        If Me.rdodhcpenable.Checked = True Then
            Me.DhcpStartIpTextBox.ReadOnly = False
            Me.txtclientlease.ReadOnly = False
            Me.MaxDhcpUsersTextBox.ReadOnly = False
            Me.Dns1Octet1TextBox.ReadOnly = False
            Me.Dns1Octet2TextBox.ReadOnly = False
            Me.Dns1Octet3TextBox.ReadOnly = False
            Me.Dns1Octet4TextBox.ReadOnly = False
            Me.Dns2Octet1TextBox.ReadOnly = False
            Me.Dns2Octet2TextBox.ReadOnly = False
            Me.Dns2Octet3TextBox.ReadOnly = False
            Me.Dns2Octet4TextBox.ReadOnly = False
            Me.Dns3Octet1TextBox.ReadOnly = False
            Me.Dns3Octet2TextBox.ReadOnly = False
            Me.Dns3Octet3TextBox.ReadOnly = False
            Me.Dns3Octet4TextBox.ReadOnly = False
        End If
    End Sub
End Class

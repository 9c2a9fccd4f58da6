' Loads an access-point settings form with values and sets up its tab layout. The Setup tab
' handler and the load-time default routine both set the four switch-button captions, the heading
' label and the row sizes of TableLayoutPanel1, and they show the basic-setup panel in place of
' the wireless one. Two loaders read rows from OleDb tables through the shared Connection, which
' must already be open. Rows are matched on the device hostname in deviceused, and the wireless
' loader also matches on CurrentQuestionId; the values go into text boxes, radio buttons and combo
' boxes. A column holding "UA" counts as no value, so the control is either left as it was or
' cleared.
Imports System.Data.OleDb

Partial Public Class frmaccesspoint
    Inherits System.Windows.Forms.Form

#Region "Setup Tab"
    ''' <summary>
    ''' Gives row 2 of the outer table 70 percent of the height and shrinks row 3 to a fixed 3
    ''' pixels, so the setup panel fills the view.
    ''' </summary>
    Private Sub butsetup_Click(sender As Object, e As EventArgs) Handles butsetup.Click
        Me.SwitchButton1.Text = "Basic Setup"
        Me.SwitchButton2.Text = "DDNS"
        Me.SwitchButton3.Text = "MAC Address Clone"
        Me.SwitchButton4.Text = "Advanced Routing"
        Me.lbltext.Text = "Setup"
        Me.basicsetuptablepanellayout.Visible = True
        Me.wirelesstablepanellayout.Visible = False
        Me.TableLayoutPanel1.RowStyles(2).SizeType = SizeType.Percent
        Me.TableLayoutPanel1.RowStyles(2).Height = 70
        Me.TableLayoutPanel1.RowStyles(3).SizeType = SizeType.Absolute
        Me.TableLayoutPanel1.RowStyles(3).Height = 3
        ' Only the Basic Setup switch stays usable; the other three are captioned but greyed out.
        Me.SwitchButton2.Enabled = False
        Me.SwitchButton3.Enabled = False
        Me.SwitchButton4.Enabled = False
        ' The blue back colour marks the active tab, and the other three tab buttons go back to
        ' the system grey-text colour.
        butsetup.BackColor = Color.CornflowerBlue
        butwireless.BackColor = Color.FromKnownColor(KnownColor.GrayText)
        butsecurity.BackColor = Color.FromKnownColor(KnownColor.GrayText)
        butapplgam.BackColor = Color.FromKnownColor(KnownColor.GrayText)
    End Sub

    '=============================================================================================================================================
    'setting to default settings
    '=============================================================================================================================================
    Private Sub defsettingonformload()

        ' Uses the same captions, row sizes and panel visibility as the Setup tab click, but
        ' leaves button colours and enabled states untouched.
        Me.SwitchButton1.Text = "Basic Setup"
        Me.SwitchButton2.Text = "DDNS"
        Me.SwitchButton3.Text = "MAC Address Clone"
        Me.SwitchButton4.Text = "Advanced Routing"
        Me.lbltext.Text = "Setup"
        Me.TableLayoutPanel1.RowStyles(2).SizeType = SizeType.Percent
        Me.TableLayoutPanel1.RowStyles(2).Height = 70
        Me.TableLayoutPanel1.RowStyles(3).SizeType = SizeType.Absolute
        Me.TableLayoutPanel1.RowStyles(3).Height = 3
        Me.basicsetuptablepanellayout.Visible = True
        Me.wirelesstablepanellayout.Visible = False
        ' Setting SelectedIndex to 0 requires each of these combo boxes to contain at least one
        ' item.
        Me.cmbbasicsetup.SelectedIndex = 0
        Me.cmbsecmode.SelectedIndex = 0
    End Sub

#Region "procedure for Populating setup info on form from database "

    '**************************************************************************************************************************
    'prcedure for Populating setup info on form from database
    'if auto config is disabled then ignore else populate serup info from autodhcpaccpoint database table
    '****************************************************************************************************************************

    Private Sub populatesetupinfo_fromautodhcpaccpointtable()

        Dim accpoint As OleDbCommand
        Dim readaccpoint As OleDbDataReader
        Dim strdblocalip, strdblocalsubmask, strdbdhcpserverstartip, strdbdns1ip, strdbdns2ip As String
        Dim intdbmaxdhcpusers, intdbclientlease As Integer
        Dim strarrlocalip(), strarrdhcpserverstartip(), strarrdns1ip(), strarrdns2ip() As String
        Dim strroutername As String = ""
        Dim strhostname As String = ""
        Dim strdomainname As String = ""


        ' OleDb parameters are bound by position, not by name, so the "?" placeholders must be
        ' added in the order they appear; a Nothing deviceused is sent as an empty string.
        accpoint = New OleDbCommand("select * from accpoint_setup_autoconfdhcp where hostname=? and userstatus=yes ", Connection)
        accpoint.Parameters.AddWithValue("@hostname", If(deviceused, ""))
        readaccpoint = accpoint.ExecuteReader
        ' Only the first matching row is read; with no row, the strings stay Nothing and the
        ' integers stay 0, and the rest of the method still runs on those values.
        If readaccpoint.HasRows Then
            readaccpoint.Read()
            ' The columns are read by position: 0 local IP, 1 subnet mask, 2 DHCP start IP, 3 max
            ' users, 4 lease, 5 and 6 DNS servers, 11 to 13 router, host and domain names. Each of
            ' these columns must hold a non-null value that converts implicitly to the local's
            ' type.
            strdblocalip = readaccpoint.Item(0)
            strdblocalsubmask = readaccpoint.Item(1)
            strdbdhcpserverstartip = readaccpoint.Item(2)
            intdbmaxdhcpusers = readaccpoint.Item(3)
            intdbclientlease = readaccpoint.Item(4)
            strdbdns1ip = readaccpoint.Item(5)
            strdbdns2ip = readaccpoint.Item(6)
            strroutername = readaccpoint.Item(11)
            strhostname = readaccpoint.Item(12)
            strdomainname = readaccpoint.Item(13)
        End If
        ' The reader is closed before any control is filled, so all database work is finished
        ' first.
        readaccpoint.Close()

        If strdblocalsubmask <> "UA" Then
            Me.cmblocalsubmask.Text = strdblocalsubmask
        End If

        strarrdhcpserverstartip = Split(strdbdhcpserverstartip, ".")
        If UBound(strarrdhcpserverstartip) > 0 Then
            Me.rdodhcpdisable.Checked = False
            Me.rdodhcpenable.Checked = True
            Call enabledhcpcontrols()
            Me.lbldhcpstartip1.Text = strarrdhcpserverstartip(0) & "." & strarrdhcpserverstartip(1) & "." & strarrdhcpserverstartip(2) & "."
            Me.DhcpStartIpTextBox.Text = strarrdhcpserverstartip(3)
        Else
            Me.rdodhcpdisable.Checked = True
            Me.rdodhcpenable.Checked = False
            Call disabledhcpcontrols()
        End If

        ' The local IP goes into four octet boxes by the same dot test; a value with no dot leaves
        ' the boxes unchanged.
        strarrlocalip = Split(strdblocalip, ".")
        If UBound(strarrlocalip) > 0 Then
            Me.txtlocalip1.Text = strarrlocalip(0)
            Me.txtlocalip2.Text = strarrlocalip(1)
            Me.txtlocalip3.Text = strarrlocalip(2)
            Me.txtlocalip4.Text = strarrlocalip(3)
        End If

        ' The DNS addresses follow the same rule: at least four dotted parts are needed, and no
        ' dot means the boxes keep their current text.
        strarrdns1ip = Split(strdbdns1ip, ".")
        If UBound(strarrdns1ip) > 0 Then
            Me.Dns1Octet1TextBox.Text = strarrdns1ip(0)
            Me.Dns1Octet2TextBox.Text = strarrdns1ip(1)
            Me.Dns1Octet3TextBox.Text = strarrdns1ip(2)
            Me.Dns1Octet4TextBox.Text = strarrdns1ip(3)
        End If

        strarrdns2ip = Split(strdbdns2ip, ".")
        If UBound(strarrdns2ip) > 0 Then
            Me.Dns2Octet1TextBox.Text = strarrdns2ip(0)
            Me.Dns2Octet2TextBox.Text = strarrdns2ip(1)
            Me.Dns2Octet3TextBox.Text = strarrdns2ip(2)
            Me.Dns2Octet4TextBox.Text = strarrdns2ip(3)
        End If

        ' Zero, which is also the value when no row was found, counts as unset and leaves the
        ' max-users box as it is.
        If intdbmaxdhcpusers <> 0 Then
            Me.MaxDhcpUsersTextBox.Text = intdbmaxdhcpusers
        End If

        ' The lease is written every time, so with no row the box shows "0".
        Me.txtclientlease.Text = intdbclientlease

        If strroutername <> "UA" Then
            Me.txtroutername.Text = strroutername
        End If

        ' An empty stored hostname falls back to the device name in deviceused, "UA" leaves the
        ' box unchanged, and any other value is shown as stored.
        If strhostname = "" Then
            strhostname = deviceused
            Me.txthostname.Text = strhostname
        ElseIf strhostname <> "UA" Then
            Me.txthostname.Text = strhostname
        End If

        If strdomainname <> "UA" Then
            Me.txtdomainname.Text = strdomainname
        End If


    End Sub
#End Region

#Region "populate wireless tab with wireless details"
    ''' <summary>
    ''' Fills the wireless tab from accpoint_wireless. It prefers the row with AnsCor = No for this
    ''' host and question, and falls back to the AnsCor = yes row when there is none.
    ''' </summary>
    Private Sub populate_wirelessdet()

        Dim dbssidstatus, dbstdvalue, dbsecmode, dbwepphrase As String
        ' These defaults remain when neither query finds a row: the SSID "Examsim" and wire MAC
        ' disabled.
        txtssidname.Text = "Examsim"

        'wire mac
        rdowiremacdisable.Checked = True
        Dim wirelesscommand As New OleDbCommand("select * from accpoint_wireless where hostname=? and qid=? and userstatus=yes and AnsCor=No", Connection)
        wirelesscommand.Parameters.AddWithValue("@hostname", If(deviceused, ""))
        wirelesscommand.Parameters.AddWithValue("@qid", CurrentQuestionId)
        Dim readwireless As OleDbDataReader = wirelesscommand.ExecuteReader
        If readwireless.HasRows Then
            readwireless.Read()

            ' Column map: 1 network mode, 2 SSID, 3 channel, 4 SSID broadcast, 5 security mode, 6
            ' wire MAC, 8 key or pass phrase. The fallback block below repeats this map, so a
            ' change to the columns must be made in both places.
            txtwirenetwmode.Text = readwireless.Item(1)
            txtssidname.Text = readwireless.Item(2)
            If txtssidname.Text = "UA" Then
                txtssidname.Text = ""
            End If
            cmbwirelesschannel.Text = readwireless.Item(3)
            dbssidstatus = readwireless.Item(4)    'ssid enable disbale
            ' Any value other than "Enable" or "Disable" leaves both SSID radio buttons as they
            ' were.
            If dbssidstatus = "Enable" Then
                rdossidenable.Checked = True
            ElseIf dbssidstatus = "Disable" Then
                rdossiddisable.Checked = True
            End If
            dbsecmode = readwireless.Item(5)
            ' The stored mode goes into the combo first; the stored "Disable" is then replaced by
            ' the combo's "Disabled" caption, and the key field is hidden.
            cmbsecmode.Text = dbsecmode
            If dbsecmode = "Disable" Then
                txtweppassword.Visible = False
                lblweppassword.Visible = False
                cmbsecmode.Text = "Disabled"
            ElseIf dbsecmode = "WEP" Then
                txtweppassword.Visible = True
                lblweppassword.Visible = True
                dbwepphrase = readwireless.Item(8)
                If dbwepphrase = "UA" Then
                    txtweppassword.Text = ""
                Else
                    txtweppassword.Text = dbwepphrase
                End If
            ElseIf dbsecmode = "WPA2 - PSK" Then
                ' WPA2 shows the same key field as WEP but relabels it "Pass Phrase:"; a "UA"
                ' phrase clears the box.
                txtweppassword.Visible = True
                lblweppassword.Visible = True
                lblweppassword.Text = "Pass Phrase:"
                dbwepphrase = readwireless.Item(8)
                If dbwepphrase = "UA" Then
                    txtweppassword.Text = ""
                Else
                    txtweppassword.Text = dbwepphrase
                End If

            End If

            dbstdvalue = readwireless.Item(6)
            ' Any wire-MAC value other than "Enable", including unknown text, leaves MAC disabled.
            If dbstdvalue = "Enable" Then
                rdowiremacenable.Checked = True
            ElseIf dbstdvalue = "Disable" Then
                rdowiremacdisable.Checked = True
            Else
                rdowiremacdisable.Checked = True
            End If
            readwireless.Close()
        ElseIf Not readwireless.HasRows Then
            ' Fallback query with the same parameters in the same order, now asking for the AnsCor
            ' = yes row.
            wirelesscommand = New OleDbCommand("select * from accpoint_wireless where hostname=? and qid=? and userstatus=yes and AnsCor=yes", Connection)
            wirelesscommand.Parameters.AddWithValue("@hostname", If(deviceused, ""))
            wirelesscommand.Parameters.AddWithValue("@qid", CurrentQuestionId)
            Dim readwirelessanswer As OleDbDataReader = wirelesscommand.ExecuteReader
            If readwirelessanswer.HasRows Then
                readwirelessanswer.Read()

                txtwirenetwmode.Text = readwirelessanswer.Item(1)
                txtssidname.Text = readwirelessanswer.Item(2)
                If txtssidname.Text = "UA" Then
                    txtssidname.Text = ""
                End If
                cmbwirelesschannel.Text = readwirelessanswer.Item(3)
                dbssidstatus = readwirelessanswer.Item(4)    'ssid enable disbale
                If dbssidstatus = "Enable" Then
                    rdossidenable.Checked = True
                ElseIf dbssidstatus = "Disable" Then
                    rdossiddisable.Checked = True
                End If
                dbsecmode = readwirelessanswer.Item(5)
                cmbsecmode.Text = dbsecmode
                If dbsecmode = "Disable" Then
                    txtweppassword.Visible = False
                    lblweppassword.Visible = False
                    cmbsecmode.Text = "Disabled"
                ElseIf dbsecmode = "WEP" Then
                    txtweppassword.Visible = True
                    lblweppassword.Visible = True
                    dbwepphrase = readwirelessanswer.Item(8)
                    If dbwepphrase = "UA" Then
                        txtweppassword.Text = ""
                    Else
                        txtweppassword.Text = dbwepphrase
                    End If
                ElseIf dbsecmode = "WPA2 - PSK" Then
                    txtweppassword.Visible = True
                    lblweppassword.Visible = True
                    lblweppassword.Text = "Pass Phrase:"
                    dbwepphrase = readwirelessanswer.Item(8)
                    If dbwepphrase = "UA" Then
                        txtweppassword.Text = ""
                    Else
                        txtweppassword.Text = dbwepphrase
                    End If

                End If

                ' Same wire-MAC rule as above: only "Enable" turns it on.
                dbstdvalue = readwirelessanswer.Item(6)
                If dbstdvalue = "Enable" Then
                    rdowiremacenable.Checked = True
                ElseIf dbstdvalue = "Disable" Then
                    rdowiremacdisable.Checked = True
                Else
                    rdowiremacdisable.Checked = True
                End If

            End If

            readwirelessanswer.Close()

        End If

        ' Also closes the first reader on the fallback path, where it stays open while the
        ' fallback query runs.
        readwireless.Close()

    End Sub
#End Region

#End Region


End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmmacaddfilterlist
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkclientdevices = New System.Windows.Forms.CheckedListBox()
        Me.butsave = New System.Windows.Forms.Button()
        Me.butclose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chkclientdevices
        '
        Me.chkclientdevices.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkclientdevices.CheckOnClick = True
        Me.chkclientdevices.Location = New System.Drawing.Point(12, 12)
        Me.chkclientdevices.Name = "chkclientdevices"
        Me.chkclientdevices.Size = New System.Drawing.Size(360, 199)
        Me.chkclientdevices.TabIndex = 0
        '
        'butsave
        '
        Me.butsave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butsave.Location = New System.Drawing.Point(194, 222)
        Me.butsave.Name = "butsave"
        Me.butsave.Size = New System.Drawing.Size(86, 29)
        Me.butsave.TabIndex = 1
        Me.butsave.Text = "&Save"
        '
        'butclose
        '
        Me.butclose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butclose.Location = New System.Drawing.Point(286, 222)
        Me.butclose.Name = "butclose"
        Me.butclose.Size = New System.Drawing.Size(86, 29)
        Me.butclose.TabIndex = 2
        Me.butclose.Text = "&Close"
        '
        'frmmacaddfilterlist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 261)
        Me.Controls.Add(Me.chkclientdevices)
        Me.Controls.Add(Me.butsave)
        Me.Controls.Add(Me.butclose)
        Me.Name = "frmmacaddfilterlist"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MAC Filter List"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkclientdevices As System.Windows.Forms.CheckedListBox
    Friend WithEvents butsave As System.Windows.Forms.Button
    Friend WithEvents butclose As System.Windows.Forms.Button
End Class

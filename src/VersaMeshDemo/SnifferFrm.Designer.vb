<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SnifferFrm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Cmd_Port As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Txt_PortNumber As System.Windows.Forms.TextBox
    Friend WithEvents Txt_Messages As System.Windows.Forms.TextBox
    Friend WithEvents Cmd_Clear As System.Windows.Forms.Button
    Friend WithEvents Cmd_MsgLogOn As System.Windows.Forms.Button
    Friend WithEvents PortLockUpFix As System.Windows.Forms.Timer
    Friend WithEvents Txt_Timeouts As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Cmd_Port = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Txt_PortNumber = New System.Windows.Forms.TextBox()
        Me.Txt_Messages = New System.Windows.Forms.TextBox()
        Me.Cmd_Clear = New System.Windows.Forms.Button()
        Me.Cmd_MsgLogOn = New System.Windows.Forms.Button()
        Me.PortLockUpFix = New System.Windows.Forms.Timer(Me.components)
        Me.Txt_Timeouts = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.Txt_Timeouts)
        Me.GroupBox4.Controls.Add(Me.Cmd_Port)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Txt_PortNumber)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(216, 64)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Port"
        '
        'Cmd_Port
        '
        Me.Cmd_Port.Location = New System.Drawing.Point(152, 24)
        Me.Cmd_Port.Name = "Cmd_Port"
        Me.Cmd_Port.Size = New System.Drawing.Size(56, 24)
        Me.Cmd_Port.TabIndex = 20
        Me.Cmd_Port.Text = "Open"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "PortNumber:"
        '
        'Txt_PortNumber
        '
        Me.Txt_PortNumber.Location = New System.Drawing.Point(16, 32)
        Me.Txt_PortNumber.MaxLength = 4
        Me.Txt_PortNumber.Name = "Txt_PortNumber"
        Me.Txt_PortNumber.Size = New System.Drawing.Size(40, 20)
        Me.Txt_PortNumber.TabIndex = 18
        Me.Txt_PortNumber.Text = ""
        Me.Txt_PortNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_Messages
        '
        Me.Txt_Messages.Location = New System.Drawing.Point(8, 72)
        Me.Txt_Messages.Multiline = True
        Me.Txt_Messages.Name = "Txt_Messages"
        Me.Txt_Messages.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Txt_Messages.Size = New System.Drawing.Size(328, 296)
        Me.Txt_Messages.TabIndex = 5
        Me.Txt_Messages.Text = ""
        '
        'Cmd_Clear
        '
        Me.Cmd_Clear.Location = New System.Drawing.Point(232, 8)
        Me.Cmd_Clear.Name = "Cmd_Clear"
        Me.Cmd_Clear.Size = New System.Drawing.Size(96, 24)
        Me.Cmd_Clear.TabIndex = 6
        Me.Cmd_Clear.Text = "Clear"
        '
        'Cmd_MsgLogOn
        '
        Me.Cmd_MsgLogOn.Location = New System.Drawing.Point(232, 40)
        Me.Cmd_MsgLogOn.Name = "Cmd_MsgLogOn"
        Me.Cmd_MsgLogOn.Size = New System.Drawing.Size(96, 24)
        Me.Cmd_MsgLogOn.TabIndex = 7
        Me.Cmd_MsgLogOn.Text = "End Logging"
        '
        'PortLockUpFix
        '
        '
        'Txt_Timeouts
        '
        Me.Txt_Timeouts.Location = New System.Drawing.Point(80, 32)
        Me.Txt_Timeouts.MaxLength = 4
        Me.Txt_Timeouts.Name = "Txt_Timeouts"
        Me.Txt_Timeouts.ReadOnly = True
        Me.Txt_Timeouts.Size = New System.Drawing.Size(56, 20)
        Me.Txt_Timeouts.TabIndex = 21
        Me.Txt_Timeouts.Text = ""
        Me.Txt_Timeouts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(80, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Timeouts"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SnifferFrm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(344, 374)
        Me.Controls.Add(Me.Cmd_MsgLogOn)
        Me.Controls.Add(Me.Cmd_Clear)
        Me.Controls.Add(Me.Txt_Messages)
        Me.Controls.Add(Me.GroupBox4)
        Me.Name = "SnifferFrm"
        Me.Text = "Sniffer"
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class

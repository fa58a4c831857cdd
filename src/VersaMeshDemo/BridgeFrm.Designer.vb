Partial Class BridgeFrm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Tab_Serial As System.Windows.Forms.TabPage
    Friend WithEvents Cmd_SerialClear As System.Windows.Forms.Button
    Friend WithEvents Cmd_SerialSEnd As System.Windows.Forms.Button
    Friend WithEvents Txt_SerialData As System.Windows.Forms.TextBox
    Friend WithEvents Tab_Diagnostic As System.Windows.Forms.TabPage
    Friend WithEvents Cmd_DiagClear As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Txt_DiagValue As System.Windows.Forms.TextBox
    Friend WithEvents Txt_DiagSystem As System.Windows.Forms.TextBox
    Friend WithEvents Txt_DiagCmdStr As System.Windows.Forms.TextBox
    Friend WithEvents Tab_Response As System.Windows.Forms.TabPage
    Friend WithEvents Txt_RespParaAttr As System.Windows.Forms.TextBox
    Friend WithEvents Txt_RespPayload As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Txt_RespOpCode As System.Windows.Forms.TextBox
    Friend WithEvents Txt_RespOpRef As System.Windows.Forms.TextBox
    Friend WithEvents Txt_RespCmdString As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Txt_RespAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Cmd_Clear As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Txt_RespRet As System.Windows.Forms.TextBox
    Friend WithEvents Tab_Instructions As System.Windows.Forms.TabPage
    Friend WithEvents Txt_InstOpRef As System.Windows.Forms.TextBox
    Friend WithEvents Txt_InstCmdString As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Txt_InstAddress As System.Windows.Forms.TextBox
    Friend WithEvents Cmd_Send As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Txt_InstPayload As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Combo_InstParaAttr As System.Windows.Forms.ComboBox
    Friend WithEvents Combo_InstOpCode As System.Windows.Forms.ComboBox
    Friend WithEvents Tab_Manual As System.Windows.Forms.TabControl
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Cmd_Port As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Txt_PortNumber As System.Windows.Forms.TextBox
    Friend WithEvents Notification As System.Windows.Forms.GroupBox
    Friend WithEvents Txt_Notify As System.Windows.Forms.TextBox
    Friend WithEvents Cmd_NotifyClear As System.Windows.Forms.Button
    Friend WithEvents Txt_CurrentESN As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Txt_CurrentNodeID As System.Windows.Forms.Label
    Friend WithEvents Cmd_MsgLogOn As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Txt_CurrentNodeID = New System.Windows.Forms.Label
        Me.Txt_CurrentESN = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Cmd_Port = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Txt_PortNumber = New System.Windows.Forms.TextBox
        Me.Notification = New System.Windows.Forms.GroupBox
        Me.Cmd_MsgLogOn = New System.Windows.Forms.Button
        Me.Cmd_NotifyClear = New System.Windows.Forms.Button
        Me.Txt_Notify = New System.Windows.Forms.TextBox
        Me.Tab_Diagnostic = New System.Windows.Forms.TabPage
        Me.Cmd_DiagClear = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Txt_DiagValue = New System.Windows.Forms.TextBox
        Me.Txt_DiagSystem = New System.Windows.Forms.TextBox
        Me.Txt_DiagCmdStr = New System.Windows.Forms.TextBox
        Me.Tab_Response = New System.Windows.Forms.TabPage
        Me.Txt_RespParaAttr = New System.Windows.Forms.TextBox
        Me.Txt_RespPayload = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Txt_RespOpCode = New System.Windows.Forms.TextBox
        Me.Txt_RespOpRef = New System.Windows.Forms.TextBox
        Me.Txt_RespCmdString = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Txt_RespAddress = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Cmd_Clear = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.Txt_RespRet = New System.Windows.Forms.TextBox
        Me.Tab_Instructions = New System.Windows.Forms.TabPage
        Me.Txt_InstOpRef = New System.Windows.Forms.TextBox
        Me.Txt_InstCmdString = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Txt_InstAddress = New System.Windows.Forms.TextBox
        Me.Cmd_Send = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Txt_InstPayload = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Combo_InstParaAttr = New System.Windows.Forms.ComboBox
        Me.Combo_InstOpCode = New System.Windows.Forms.ComboBox
        Me.Tab_Manual = New System.Windows.Forms.TabControl
        Me.Tab_Serial = New System.Windows.Forms.TabPage
        Me.Cmd_SerialClear = New System.Windows.Forms.Button
        Me.Cmd_SerialSEnd = New System.Windows.Forms.Button
        Me.Txt_SerialData = New System.Windows.Forms.TextBox
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Notification.SuspendLayout()
        Me.Tab_Diagnostic.SuspendLayout()
        Me.Tab_Response.SuspendLayout()
        Me.Tab_Instructions.SuspendLayout()
        Me.Tab_Manual.SuspendLayout()
        Me.Tab_Serial.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Txt_CurrentNodeID)
        Me.GroupBox3.Controls.Add(Me.Txt_CurrentESN)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(168, 64)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Node Properties"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(80, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(32, 16)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "ESN:"
        '
        'Txt_CurrentNodeID
        '
        Me.Txt_CurrentNodeID.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_CurrentNodeID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Txt_CurrentNodeID.Location = New System.Drawing.Point(16, 32)
        Me.Txt_CurrentNodeID.Name = "Txt_CurrentNodeID"
        Me.Txt_CurrentNodeID.Size = New System.Drawing.Size(44, 20)
        Me.Txt_CurrentNodeID.TabIndex = 17
        Me.Txt_CurrentNodeID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Txt_CurrentESN
        '
        Me.Txt_CurrentESN.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_CurrentESN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Txt_CurrentESN.Location = New System.Drawing.Point(80, 32)
        Me.Txt_CurrentESN.Name = "Txt_CurrentESN"
        Me.Txt_CurrentESN.Size = New System.Drawing.Size(80, 20)
        Me.Txt_CurrentESN.TabIndex = 16
        Me.Txt_CurrentESN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 16)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Node ID:"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Cmd_Port)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Txt_PortNumber)
        Me.GroupBox4.Location = New System.Drawing.Point(176, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(168, 64)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Port"
        '
        'Cmd_Port
        '
        Me.Cmd_Port.Location = New System.Drawing.Point(88, 24)
        Me.Cmd_Port.Name = "Cmd_Port"
        Me.Cmd_Port.Size = New System.Drawing.Size(64, 24)
        Me.Cmd_Port.TabIndex = 20
        Me.Cmd_Port.Text = "Open"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "Port Number:"
        '
        'Txt_PortNumber
        '
        Me.Txt_PortNumber.Location = New System.Drawing.Point(24, 32)
        Me.Txt_PortNumber.MaxLength = 4
        Me.Txt_PortNumber.Name = "Txt_PortNumber"
        Me.Txt_PortNumber.Size = New System.Drawing.Size(48, 20)
        Me.Txt_PortNumber.TabIndex = 18
        Me.Txt_PortNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Notification
        '
        Me.Notification.Controls.Add(Me.Cmd_MsgLogOn)
        Me.Notification.Controls.Add(Me.Cmd_NotifyClear)
        Me.Notification.Controls.Add(Me.Txt_Notify)
        Me.Notification.Location = New System.Drawing.Point(0, 64)
        Me.Notification.Name = "Notification"
        Me.Notification.Size = New System.Drawing.Size(344, 112)
        Me.Notification.TabIndex = 4
        Me.Notification.TabStop = False
        Me.Notification.Text = "Notification"
        '
        'Cmd_MsgLogOn
        '
        Me.Cmd_MsgLogOn.Location = New System.Drawing.Point(144, 85)
        Me.Cmd_MsgLogOn.Name = "Cmd_MsgLogOn"
        Me.Cmd_MsgLogOn.Size = New System.Drawing.Size(128, 24)
        Me.Cmd_MsgLogOn.TabIndex = 2
        Me.Cmd_MsgLogOn.Text = "Log Messages"
        '
        'Cmd_NotifyClear
        '
        Me.Cmd_NotifyClear.Location = New System.Drawing.Point(40, 85)
        Me.Cmd_NotifyClear.Name = "Cmd_NotifyClear"
        Me.Cmd_NotifyClear.Size = New System.Drawing.Size(64, 24)
        Me.Cmd_NotifyClear.TabIndex = 1
        Me.Cmd_NotifyClear.Text = "Clear"
        '
        'Txt_Notify
        '
        Me.Txt_Notify.Location = New System.Drawing.Point(8, 16)
        Me.Txt_Notify.Multiline = True
        Me.Txt_Notify.Name = "Txt_Notify"
        Me.Txt_Notify.ReadOnly = True
        Me.Txt_Notify.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Txt_Notify.Size = New System.Drawing.Size(328, 64)
        Me.Txt_Notify.TabIndex = 0
        '
        'Tab_Diagnostic
        '
        Me.Tab_Diagnostic.Controls.Add(Me.Cmd_DiagClear)
        Me.Tab_Diagnostic.Controls.Add(Me.Label19)
        Me.Tab_Diagnostic.Controls.Add(Me.Label18)
        Me.Tab_Diagnostic.Controls.Add(Me.Txt_DiagValue)
        Me.Tab_Diagnostic.Controls.Add(Me.Txt_DiagSystem)
        Me.Tab_Diagnostic.Controls.Add(Me.Txt_DiagCmdStr)
        Me.Tab_Diagnostic.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Diagnostic.Name = "Tab_Diagnostic"
        Me.Tab_Diagnostic.Size = New System.Drawing.Size(336, 126)
        Me.Tab_Diagnostic.TabIndex = 3
        Me.Tab_Diagnostic.Text = "Diagnostics"
        Me.Tab_Diagnostic.UseVisualStyleBackColor = True
        '
        'Cmd_DiagClear
        '
        Me.Cmd_DiagClear.Location = New System.Drawing.Point(248, 72)
        Me.Cmd_DiagClear.Name = "Cmd_DiagClear"
        Me.Cmd_DiagClear.Size = New System.Drawing.Size(72, 24)
        Me.Cmd_DiagClear.TabIndex = 6
        Me.Cmd_DiagClear.Text = "Clear"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(176, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(48, 16)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "Value:"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(24, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 16)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "System:"
        '
        'Txt_DiagValue
        '
        Me.Txt_DiagValue.Location = New System.Drawing.Point(120, 32)
        Me.Txt_DiagValue.Name = "Txt_DiagValue"
        Me.Txt_DiagValue.ReadOnly = True
        Me.Txt_DiagValue.Size = New System.Drawing.Size(184, 20)
        Me.Txt_DiagValue.TabIndex = 3
        '
        'Txt_DiagSystem
        '
        Me.Txt_DiagSystem.Location = New System.Drawing.Point(24, 32)
        Me.Txt_DiagSystem.Name = "Txt_DiagSystem"
        Me.Txt_DiagSystem.ReadOnly = True
        Me.Txt_DiagSystem.Size = New System.Drawing.Size(88, 20)
        Me.Txt_DiagSystem.TabIndex = 1
        '
        'Txt_DiagCmdStr
        '
        Me.Txt_DiagCmdStr.Location = New System.Drawing.Point(24, 72)
        Me.Txt_DiagCmdStr.Name = "Txt_DiagCmdStr"
        Me.Txt_DiagCmdStr.ReadOnly = True
        Me.Txt_DiagCmdStr.Size = New System.Drawing.Size(208, 20)
        Me.Txt_DiagCmdStr.TabIndex = 0
        '
        'Tab_Response
        '
        Me.Tab_Response.Controls.Add(Me.Txt_RespParaAttr)
        Me.Tab_Response.Controls.Add(Me.Txt_RespPayload)
        Me.Tab_Response.Controls.Add(Me.Label12)
        Me.Tab_Response.Controls.Add(Me.Txt_RespOpCode)
        Me.Tab_Response.Controls.Add(Me.Txt_RespOpRef)
        Me.Tab_Response.Controls.Add(Me.Txt_RespCmdString)
        Me.Tab_Response.Controls.Add(Me.Label9)
        Me.Tab_Response.Controls.Add(Me.Label8)
        Me.Tab_Response.Controls.Add(Me.Label11)
        Me.Tab_Response.Controls.Add(Me.Txt_RespAddress)
        Me.Tab_Response.Controls.Add(Me.Label10)
        Me.Tab_Response.Controls.Add(Me.Cmd_Clear)
        Me.Tab_Response.Controls.Add(Me.Label14)
        Me.Tab_Response.Controls.Add(Me.Txt_RespRet)
        Me.Tab_Response.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Response.Name = "Tab_Response"
        Me.Tab_Response.Size = New System.Drawing.Size(336, 126)
        Me.Tab_Response.TabIndex = 2
        Me.Tab_Response.Text = "Response"
        Me.Tab_Response.UseVisualStyleBackColor = True
        '
        'Txt_RespParaAttr
        '
        Me.Txt_RespParaAttr.Location = New System.Drawing.Point(232, 24)
        Me.Txt_RespParaAttr.MaxLength = 2
        Me.Txt_RespParaAttr.Name = "Txt_RespParaAttr"
        Me.Txt_RespParaAttr.ReadOnly = True
        Me.Txt_RespParaAttr.Size = New System.Drawing.Size(96, 20)
        Me.Txt_RespParaAttr.TabIndex = 26
        Me.Txt_RespParaAttr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_RespPayload
        '
        Me.Txt_RespPayload.Location = New System.Drawing.Point(0, 64)
        Me.Txt_RespPayload.MaxLength = 32
        Me.Txt_RespPayload.Name = "Txt_RespPayload"
        Me.Txt_RespPayload.ReadOnly = True
        Me.Txt_RespPayload.Size = New System.Drawing.Size(226, 20)
        Me.Txt_RespPayload.TabIndex = 18
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(24, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Op Code:"
        '
        'Txt_RespOpCode
        '
        Me.Txt_RespOpCode.Location = New System.Drawing.Point(0, 24)
        Me.Txt_RespOpCode.MaxLength = 2
        Me.Txt_RespOpCode.Name = "Txt_RespOpCode"
        Me.Txt_RespOpCode.ReadOnly = True
        Me.Txt_RespOpCode.Size = New System.Drawing.Size(96, 20)
        Me.Txt_RespOpCode.TabIndex = 25
        Me.Txt_RespOpCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_RespOpRef
        '
        Me.Txt_RespOpRef.Location = New System.Drawing.Point(236, 64)
        Me.Txt_RespOpRef.MaxLength = 2
        Me.Txt_RespOpRef.Name = "Txt_RespOpRef"
        Me.Txt_RespOpRef.ReadOnly = True
        Me.Txt_RespOpRef.Size = New System.Drawing.Size(32, 20)
        Me.Txt_RespOpRef.TabIndex = 24
        Me.Txt_RespOpRef.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_RespCmdString
        '
        Me.Txt_RespCmdString.Location = New System.Drawing.Point(0, 96)
        Me.Txt_RespCmdString.MaxLength = 32
        Me.Txt_RespCmdString.Name = "Txt_RespCmdString"
        Me.Txt_RespCmdString.ReadOnly = True
        Me.Txt_RespCmdString.Size = New System.Drawing.Size(264, 20)
        Me.Txt_RespCmdString.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(24, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Payload:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(272, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 17)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Node ID:"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(220, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 16)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Op_Ref:"
        '
        'Txt_RespAddress
        '
        Me.Txt_RespAddress.Location = New System.Drawing.Point(275, 64)
        Me.Txt_RespAddress.MaxLength = 4
        Me.Txt_RespAddress.Name = "Txt_RespAddress"
        Me.Txt_RespAddress.ReadOnly = True
        Me.Txt_RespAddress.Size = New System.Drawing.Size(53, 20)
        Me.Txt_RespAddress.TabIndex = 21
        Me.Txt_RespAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(216, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 16)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Parameter_Attribute:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Cmd_Clear
        '
        Me.Cmd_Clear.Location = New System.Drawing.Point(272, 96)
        Me.Cmd_Clear.Name = "Cmd_Clear"
        Me.Cmd_Clear.Size = New System.Drawing.Size(56, 24)
        Me.Cmd_Clear.TabIndex = 29
        Me.Cmd_Clear.Text = "Clear"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(144, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 16)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "Ret Code:"
        '
        'Txt_RespRet
        '
        Me.Txt_RespRet.Location = New System.Drawing.Point(104, 24)
        Me.Txt_RespRet.MaxLength = 4
        Me.Txt_RespRet.Name = "Txt_RespRet"
        Me.Txt_RespRet.ReadOnly = True
        Me.Txt_RespRet.Size = New System.Drawing.Size(120, 20)
        Me.Txt_RespRet.TabIndex = 28
        Me.Txt_RespRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tab_Instructions
        '
        Me.Tab_Instructions.Controls.Add(Me.Txt_InstOpRef)
        Me.Tab_Instructions.Controls.Add(Me.Txt_InstCmdString)
        Me.Tab_Instructions.Controls.Add(Me.Label5)
        Me.Tab_Instructions.Controls.Add(Me.Txt_InstAddress)
        Me.Tab_Instructions.Controls.Add(Me.Cmd_Send)
        Me.Tab_Instructions.Controls.Add(Me.Label4)
        Me.Tab_Instructions.Controls.Add(Me.Txt_InstPayload)
        Me.Tab_Instructions.Controls.Add(Me.Label3)
        Me.Tab_Instructions.Controls.Add(Me.Label2)
        Me.Tab_Instructions.Controls.Add(Me.Label1)
        Me.Tab_Instructions.Controls.Add(Me.Combo_InstParaAttr)
        Me.Tab_Instructions.Controls.Add(Me.Combo_InstOpCode)
        Me.Tab_Instructions.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Instructions.Name = "Tab_Instructions"
        Me.Tab_Instructions.Size = New System.Drawing.Size(336, 126)
        Me.Tab_Instructions.TabIndex = 1
        Me.Tab_Instructions.Text = "Instruction"
        Me.Tab_Instructions.UseVisualStyleBackColor = True
        '
        'Txt_InstOpRef
        '
        Me.Txt_InstOpRef.Location = New System.Drawing.Point(136, 27)
        Me.Txt_InstOpRef.MaxLength = 2
        Me.Txt_InstOpRef.Name = "Txt_InstOpRef"
        Me.Txt_InstOpRef.Size = New System.Drawing.Size(32, 20)
        Me.Txt_InstOpRef.TabIndex = 24
        Me.Txt_InstOpRef.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_InstCmdString
        '
        Me.Txt_InstCmdString.Location = New System.Drawing.Point(16, 96)
        Me.Txt_InstCmdString.MaxLength = 32
        Me.Txt_InstCmdString.Name = "Txt_InstCmdString"
        Me.Txt_InstCmdString.ReadOnly = True
        Me.Txt_InstCmdString.Size = New System.Drawing.Size(248, 20)
        Me.Txt_InstCmdString.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(245, 48)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 19)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Node ID:"
        '
        'Txt_InstAddress
        '
        Me.Txt_InstAddress.Location = New System.Drawing.Point(248, 67)
        Me.Txt_InstAddress.MaxLength = 4
        Me.Txt_InstAddress.Name = "Txt_InstAddress"
        Me.Txt_InstAddress.Size = New System.Drawing.Size(56, 20)
        Me.Txt_InstAddress.TabIndex = 21
        Me.Txt_InstAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Cmd_Send
        '
        Me.Cmd_Send.Enabled = False
        Me.Cmd_Send.Location = New System.Drawing.Point(272, 96)
        Me.Cmd_Send.Name = "Cmd_Send"
        Me.Cmd_Send.Size = New System.Drawing.Size(40, 24)
        Me.Cmd_Send.TabIndex = 20
        Me.Cmd_Send.Text = "Send"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Payload:"
        '
        'Txt_InstPayload
        '
        Me.Txt_InstPayload.Location = New System.Drawing.Point(16, 67)
        Me.Txt_InstPayload.MaxLength = 128
        Me.Txt_InstPayload.Name = "Txt_InstPayload"
        Me.Txt_InstPayload.Size = New System.Drawing.Size(224, 20)
        Me.Txt_InstPayload.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(180, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 16)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Parameter_Attribute:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(118, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Ref Code:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 16)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Op Code:"
        '
        'Combo_InstParaAttr
        '
        Me.Combo_InstParaAttr.Location = New System.Drawing.Point(176, 27)
        Me.Combo_InstParaAttr.Name = "Combo_InstParaAttr"
        Me.Combo_InstParaAttr.Size = New System.Drawing.Size(128, 21)
        Me.Combo_InstParaAttr.TabIndex = 14
        '
        'Combo_InstOpCode
        '
        Me.Combo_InstOpCode.ItemHeight = 13
        Me.Combo_InstOpCode.Location = New System.Drawing.Point(16, 27)
        Me.Combo_InstOpCode.Name = "Combo_InstOpCode"
        Me.Combo_InstOpCode.Size = New System.Drawing.Size(112, 21)
        Me.Combo_InstOpCode.TabIndex = 13
        '
        'Tab_Manual
        '
        Me.Tab_Manual.Controls.Add(Me.Tab_Instructions)
        Me.Tab_Manual.Controls.Add(Me.Tab_Response)
        Me.Tab_Manual.Controls.Add(Me.Tab_Diagnostic)
        Me.Tab_Manual.Controls.Add(Me.Tab_Serial)
        Me.Tab_Manual.Location = New System.Drawing.Point(0, 176)
        Me.Tab_Manual.Name = "Tab_Manual"
        Me.Tab_Manual.SelectedIndex = 0
        Me.Tab_Manual.Size = New System.Drawing.Size(344, 152)
        Me.Tab_Manual.TabIndex = 1
        '
        'Tab_Serial
        '
        Me.Tab_Serial.Controls.Add(Me.Cmd_SerialClear)
        Me.Tab_Serial.Controls.Add(Me.Cmd_SerialSEnd)
        Me.Tab_Serial.Controls.Add(Me.Txt_SerialData)
        Me.Tab_Serial.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Serial.Name = "Tab_Serial"
        Me.Tab_Serial.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Serial.Size = New System.Drawing.Size(336, 126)
        Me.Tab_Serial.TabIndex = 4
        Me.Tab_Serial.Text = "Serial Data"
        Me.Tab_Serial.UseVisualStyleBackColor = True
        '
        'Cmd_SerialClear
        '
        Me.Cmd_SerialClear.Location = New System.Drawing.Point(228, 35)
        Me.Cmd_SerialClear.Name = "Cmd_SerialClear"
        Me.Cmd_SerialClear.Size = New System.Drawing.Size(102, 24)
        Me.Cmd_SerialClear.TabIndex = 3
        Me.Cmd_SerialClear.Text = "Clear"
        Me.Cmd_SerialClear.UseVisualStyleBackColor = True
        '
        'Cmd_SerialSEnd
        '
        Me.Cmd_SerialSEnd.Location = New System.Drawing.Point(228, 75)
        Me.Cmd_SerialSEnd.Name = "Cmd_SerialSEnd"
        Me.Cmd_SerialSEnd.Size = New System.Drawing.Size(102, 24)
        Me.Cmd_SerialSEnd.TabIndex = 2
        Me.Cmd_SerialSEnd.Text = "Send"
        Me.Cmd_SerialSEnd.UseVisualStyleBackColor = True
        '
        'Txt_SerialData
        '
        Me.Txt_SerialData.Location = New System.Drawing.Point(14, 9)
        Me.Txt_SerialData.MaxLength = 128
        Me.Txt_SerialData.Multiline = True
        Me.Txt_SerialData.Name = "Txt_SerialData"
        Me.Txt_SerialData.Size = New System.Drawing.Size(205, 104)
        Me.Txt_SerialData.TabIndex = 1
        '
        'BridgeFrm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(344, 334)
        Me.Controls.Add(Me.Notification)
        Me.Controls.Add(Me.Tab_Manual)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.MaximizeBox = False
        Me.Name = "BridgeFrm"
        Me.Text = "Field Node"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Notification.ResumeLayout(False)
        Me.Notification.PerformLayout()
        Me.Tab_Diagnostic.ResumeLayout(False)
        Me.Tab_Diagnostic.PerformLayout()
        Me.Tab_Response.ResumeLayout(False)
        Me.Tab_Response.PerformLayout()
        Me.Tab_Instructions.ResumeLayout(False)
        Me.Tab_Instructions.PerformLayout()
        Me.Tab_Manual.ResumeLayout(False)
        Me.Tab_Serial.ResumeLayout(False)
        Me.Tab_Serial.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class

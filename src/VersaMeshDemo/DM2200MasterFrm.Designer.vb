Partial Class DM2200MasterFrm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Cmd_Clear = New System.Windows.Forms.Button()
        Me.Txt_RespRet = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Txt_RespParaAttr = New System.Windows.Forms.TextBox()
        Me.Txt_RespOpCode = New System.Windows.Forms.TextBox()
        Me.Txt_RespOpRef = New System.Windows.Forms.TextBox()
        Me.Txt_RespCmdString = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Txt_RespAddress = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Txt_RespPayload = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Txt_CurrentNodeId = New System.Windows.Forms.Label()
        Me.Txt_CurrentESN = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Cmd_Port = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Txt_PortNumber = New System.Windows.Forms.TextBox()
        Me.Tab_Manual = New System.Windows.Forms.TabControl()
        Me.Tab_Instructions = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Txt_InstOpRef = New System.Windows.Forms.TextBox()
        Me.Chk_InstOpRefSetMSB = New System.Windows.Forms.CheckBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Txt_PollingInterval = New System.Windows.Forms.TextBox()
        Me.Combo_InstNodeId = New System.Windows.Forms.ComboBox()
        Me.Cmd_poll = New System.Windows.Forms.Button()
        Me.Combo_InstOpCode = New System.Windows.Forms.ComboBox()
        Me.Txt_InstCmdString = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Cmd_Send = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Txt_InstPayload = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Combo_InstParaAttr = New System.Windows.Forms.ComboBox()
        Me.Tab_Response = New System.Windows.Forms.TabPage()
        Me.Tab_Output = New System.Windows.Forms.TabPage()
        Me.Cmd_OutputClear = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Txt_OutputOpcode = New System.Windows.Forms.TextBox()
        Me.Txt_OutputCmdStr = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Txt_OutputPayload = New System.Windows.Forms.TextBox()
        Me.Txt_OutputType = New System.Windows.Forms.TextBox()
        Me.Tab_Diag = New System.Windows.Forms.TabPage()
        Me.Cmd_DiagClear = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Txt_DiagValue = New System.Windows.Forms.TextBox()
        Me.Txt_DiagSystem = New System.Windows.Forms.TextBox()
        Me.Txt_DiagCmdStr = New System.Windows.Forms.TextBox()
        Me.Tab_Data = New System.Windows.Forms.TabPage()
        Me.cmd_dataClear = New System.Windows.Forms.Button()
        Me.Txt_DataText = New System.Windows.Forms.TextBox()
        Me.Notification = New System.Windows.Forms.GroupBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Chk_StartupScan = New System.Windows.Forms.CheckBox()
        Me.Chk_Acks = New System.Windows.Forms.CheckBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Cmd_MsgLogOn = New System.Windows.Forms.Button()
        Me.Txt_AutoManual = New System.Windows.Forms.Button()
        Me.Cmd_NotifyClear = New System.Windows.Forms.Button()
        Me.Txt_Notify = New System.Windows.Forms.TextBox()
        Me.Lbl_Scanning = New System.Windows.Forms.Label()
        Me.Mnu_UnboundNodeFunctions = New System.Windows.Forms.ContextMenu()
        Me.Mnu_Remove = New System.Windows.Forms.MenuItem()
        Me.Mnu_Select = New System.Windows.Forms.MenuItem()
        Me.Tab_BindNode = New System.Windows.Forms.TabPage()
        Me.Txt_BindNeighbor = New System.Windows.Forms.TextBox()
        Me.Txt_BindHops = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Lst_UnboundNodes = New System.Windows.Forms.ListBox()
        Me.Txt_BindESN = New System.Windows.Forms.TextBox()
        Me.Cmd_BindClear = New System.Windows.Forms.Button()
        Me.Cmd_BindSend = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Txt_BindNodeId = New System.Windows.Forms.TextBox()
        Me.Cmd_Master = New System.Windows.Forms.Button()
        Me.Tab_ConfgHost = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Txt_Encryp_Key = New System.Windows.Forms.TextBox()
        Me.Txt_Encryp_Mode = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Txt_HostNID = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Txt_HostNodeId = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Txt_HostBecanFreq = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Txt_HostWarn = New System.Windows.Forms.TextBox()
        Me.Txt_HostBad = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Cmd_ConfigureHost = New System.Windows.Forms.Button()
        Me.Tab_Auto = New System.Windows.Forms.TabControl()
        Me.Tab_Modes = New System.Windows.Forms.TabPage()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Txt_ModeNodeId = New System.Windows.Forms.TextBox()
        Me.Txt_ModeSleepDuration = New System.Windows.Forms.TextBox()
        Me.Txt_ModeSleepLevel = New System.Windows.Forms.TextBox()
        Me.Cmd_ModeFieldConf = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Cmd_ModeMasterStart = New System.Windows.Forms.Button()
        Me.Txt_ModeMasterConf = New System.Windows.Forms.Button()
        Me.Txt_ModeMasterSync = New System.Windows.Forms.TextBox()
        Me.Txt_ModeMasterRest = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Tab_GeneralIO = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Cmd_DataMode = New System.Windows.Forms.Button()
        Me.Txt_GenIONodeId = New System.Windows.Forms.TextBox()
        Me.Txt_IOReadValue = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Txt_IOReadAnaDig = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Txt_IOConfigHighLow = New System.Windows.Forms.TextBox()
        Me.Txt_IOConfigAnaDig = New System.Windows.Forms.TextBox()
        Me.Cmd_IORead = New System.Windows.Forms.Button()
        Me.CMD_IOConfig = New System.Windows.Forms.Button()
        Me.Txt_IOConfigInOut = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Txt_IOPIN = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Tab_EdgeDet = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Cmd_EdgeIOStop = New System.Windows.Forms.Button()
        Me.Cmd_IntAlarm = New System.Windows.Forms.Button()
        Me.Txt_EdgeNodeID = New System.Windows.Forms.TextBox()
        Me.Txt_IntAlarmRiseFall = New System.Windows.Forms.TextBox()
        Me.Tab_PulseCnt = New System.Windows.Forms.TabPage()
        Me.Cmd_PulseStop = New System.Windows.Forms.Button()
        Me.Frame12 = New System.Windows.Forms.GroupBox()
        Me.Txt_PulseNodeId = New System.Windows.Forms.TextBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Txt_PulseCreg = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Txt_PulseMode = New System.Windows.Forms.TextBox()
        Me.Txt_PulseRiseFall = New System.Windows.Forms.TextBox()
        Me.Txt_IOSetCounter = New System.Windows.Forms.TextBox()
        Me.Txt_IOSetCompare = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Txt_IOReadCompare = New System.Windows.Forms.TextBox()
        Me.Txt_IOReadCounter = New System.Windows.Forms.TextBox()
        Me.Cmd_StartPulseCnt = New System.Windows.Forms.Button()
        Me.Cmd_PulseRead = New System.Windows.Forms.Button()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Tab_Manual.SuspendLayout()
        Me.Tab_Instructions.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.Tab_Response.SuspendLayout()
        Me.Tab_Output.SuspendLayout()
        Me.Tab_Diag.SuspendLayout()
        Me.Tab_Data.SuspendLayout()
        Me.Notification.SuspendLayout()
        Me.Tab_BindNode.SuspendLayout()
        Me.Tab_ConfgHost.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Tab_Auto.SuspendLayout()
        Me.Tab_Modes.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.Tab_GeneralIO.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Tab_EdgeDet.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.Tab_PulseCnt.SuspendLayout()
        Me.Frame12.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cmd_Clear
        '
        Me.Cmd_Clear.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_Clear.Location = New System.Drawing.Point(313, 98)
        Me.Cmd_Clear.Name = "Cmd_Clear"
        Me.Cmd_Clear.Size = New System.Drawing.Size(56, 24)
        Me.Cmd_Clear.TabIndex = 29
        Me.Cmd_Clear.Text = "Clear"
        Me.Cmd_Clear.UseVisualStyleBackColor = False
        '
        'Txt_RespRet
        '
        Me.Txt_RespRet.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_RespRet.Location = New System.Drawing.Point(122, 24)
        Me.Txt_RespRet.MaxLength = 4
        Me.Txt_RespRet.Name = "Txt_RespRet"
        Me.Txt_RespRet.ReadOnly = True
        Me.Txt_RespRet.Size = New System.Drawing.Size(120, 20)
        Me.Txt_RespRet.TabIndex = 28
        Me.Txt_RespRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(161, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 16)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "Ret Code:"
        '
        'Txt_RespParaAttr
        '
        Me.Txt_RespParaAttr.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_RespParaAttr.Location = New System.Drawing.Point(254, 24)
        Me.Txt_RespParaAttr.MaxLength = 2
        Me.Txt_RespParaAttr.Name = "Txt_RespParaAttr"
        Me.Txt_RespParaAttr.ReadOnly = True
        Me.Txt_RespParaAttr.Size = New System.Drawing.Size(114, 20)
        Me.Txt_RespParaAttr.TabIndex = 26
        Me.Txt_RespParaAttr.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_RespOpCode
        '
        Me.Txt_RespOpCode.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_RespOpCode.Location = New System.Drawing.Point(7, 24)
        Me.Txt_RespOpCode.MaxLength = 2
        Me.Txt_RespOpCode.Name = "Txt_RespOpCode"
        Me.Txt_RespOpCode.ReadOnly = True
        Me.Txt_RespOpCode.Size = New System.Drawing.Size(96, 20)
        Me.Txt_RespOpCode.TabIndex = 25
        Me.Txt_RespOpCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_RespOpRef
        '
        Me.Txt_RespOpRef.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_RespOpRef.Location = New System.Drawing.Point(254, 66)
        Me.Txt_RespOpRef.MaxLength = 2
        Me.Txt_RespOpRef.Name = "Txt_RespOpRef"
        Me.Txt_RespOpRef.ReadOnly = True
        Me.Txt_RespOpRef.Size = New System.Drawing.Size(32, 20)
        Me.Txt_RespOpRef.TabIndex = 24
        Me.Txt_RespOpRef.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_RespCmdString
        '
        Me.Txt_RespCmdString.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_RespCmdString.Location = New System.Drawing.Point(7, 102)
        Me.Txt_RespCmdString.MaxLength = 32
        Me.Txt_RespCmdString.Name = "Txt_RespCmdString"
        Me.Txt_RespCmdString.ReadOnly = True
        Me.Txt_RespCmdString.Size = New System.Drawing.Size(296, 20)
        Me.Txt_RespCmdString.TabIndex = 23
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(319, 44)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 16)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Node ID:"
        '
        'Txt_RespAddress
        '
        Me.Txt_RespAddress.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_RespAddress.Location = New System.Drawing.Point(316, 63)
        Me.Txt_RespAddress.MaxLength = 4
        Me.Txt_RespAddress.Name = "Txt_RespAddress"
        Me.Txt_RespAddress.ReadOnly = True
        Me.Txt_RespAddress.Size = New System.Drawing.Size(53, 20)
        Me.Txt_RespAddress.TabIndex = 21
        Me.Txt_RespAddress.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(92, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Payload:"
        '
        'Txt_RespPayload
        '
        Me.Txt_RespPayload.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_RespPayload.Location = New System.Drawing.Point(7, 65)
        Me.Txt_RespPayload.MaxLength = 32
        Me.Txt_RespPayload.Name = "Txt_RespPayload"
        Me.Txt_RespPayload.ReadOnly = True
        Me.Txt_RespPayload.Size = New System.Drawing.Size(224, 20)
        Me.Txt_RespPayload.TabIndex = 18
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(251, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 16)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Parameter_Attribute:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(248, 47)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 16)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Op_Ref:"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(32, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 16)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Op Code:"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Txt_CurrentNodeId)
        Me.GroupBox3.Controls.Add(Me.Txt_CurrentESN)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(202, 64)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Node Properties"
        '
        'Txt_CurrentNodeId
        '
        Me.Txt_CurrentNodeId.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_CurrentNodeId.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Txt_CurrentNodeId.Location = New System.Drawing.Point(24, 31)
        Me.Txt_CurrentNodeId.Name = "Txt_CurrentNodeId"
        Me.Txt_CurrentNodeId.Size = New System.Drawing.Size(44, 20)
        Me.Txt_CurrentNodeId.TabIndex = 15
        Me.Txt_CurrentNodeId.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Txt_CurrentESN
        '
        Me.Txt_CurrentESN.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_CurrentESN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Txt_CurrentESN.Location = New System.Drawing.Point(92, 31)
        Me.Txt_CurrentESN.Name = "Txt_CurrentESN"
        Me.Txt_CurrentESN.Size = New System.Drawing.Size(80, 20)
        Me.Txt_CurrentESN.TabIndex = 14
        Me.Txt_CurrentESN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(116, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "ESN:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(20, 16)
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
        Me.GroupBox4.Location = New System.Drawing.Point(208, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(182, 64)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Port"
        '
        'Cmd_Port
        '
        Me.Cmd_Port.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_Port.Location = New System.Drawing.Point(80, 16)
        Me.Cmd_Port.Name = "Cmd_Port"
        Me.Cmd_Port.Size = New System.Drawing.Size(72, 32)
        Me.Cmd_Port.TabIndex = 20
        Me.Cmd_Port.Text = "Open"
        Me.Cmd_Port.UseVisualStyleBackColor = False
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
        Me.Txt_PortNumber.Size = New System.Drawing.Size(40, 20)
        Me.Txt_PortNumber.TabIndex = 18
        Me.Txt_PortNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tab_Manual
        '
        Me.Tab_Manual.Controls.Add(Me.Tab_Instructions)
        Me.Tab_Manual.Controls.Add(Me.Tab_Response)
        Me.Tab_Manual.Controls.Add(Me.Tab_Output)
        Me.Tab_Manual.Controls.Add(Me.Tab_Diag)
        Me.Tab_Manual.Controls.Add(Me.Tab_Data)
        Me.Tab_Manual.Location = New System.Drawing.Point(0, 360)
        Me.Tab_Manual.Name = "Tab_Manual"
        Me.Tab_Manual.SelectedIndex = 0
        Me.Tab_Manual.Size = New System.Drawing.Size(390, 167)
        Me.Tab_Manual.TabIndex = 1
        '
        'Tab_Instructions
        '
        Me.Tab_Instructions.BackColor = System.Drawing.Color.Transparent
        Me.Tab_Instructions.Controls.Add(Me.GroupBox8)
        Me.Tab_Instructions.Controls.Add(Me.Label52)
        Me.Tab_Instructions.Controls.Add(Me.Txt_PollingInterval)
        Me.Tab_Instructions.Controls.Add(Me.Combo_InstNodeId)
        Me.Tab_Instructions.Controls.Add(Me.Cmd_poll)
        Me.Tab_Instructions.Controls.Add(Me.Combo_InstOpCode)
        Me.Tab_Instructions.Controls.Add(Me.Txt_InstCmdString)
        Me.Tab_Instructions.Controls.Add(Me.Label5)
        Me.Tab_Instructions.Controls.Add(Me.Cmd_Send)
        Me.Tab_Instructions.Controls.Add(Me.Label4)
        Me.Tab_Instructions.Controls.Add(Me.Txt_InstPayload)
        Me.Tab_Instructions.Controls.Add(Me.Label3)
        Me.Tab_Instructions.Controls.Add(Me.Label1)
        Me.Tab_Instructions.Controls.Add(Me.Combo_InstParaAttr)
        Me.Tab_Instructions.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Instructions.Name = "Tab_Instructions"
        Me.Tab_Instructions.Size = New System.Drawing.Size(382, 141)
        Me.Tab_Instructions.TabIndex = 1
        Me.Tab_Instructions.Text = "Instruction"
        Me.Tab_Instructions.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Txt_InstOpRef)
        Me.GroupBox8.Controls.Add(Me.Chk_InstOpRefSetMSB)
        Me.GroupBox8.Controls.Add(Me.Label42)
        Me.GroupBox8.Location = New System.Drawing.Point(142, 6)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(142, 39)
        Me.GroupBox8.TabIndex = 32
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Op Ref"
        '
        'Txt_InstOpRef
        '
        Me.Txt_InstOpRef.Location = New System.Drawing.Point(103, 13)
        Me.Txt_InstOpRef.MaxLength = 2
        Me.Txt_InstOpRef.Name = "Txt_InstOpRef"
        Me.Txt_InstOpRef.ReadOnly = True
        Me.Txt_InstOpRef.Size = New System.Drawing.Size(32, 20)
        Me.Txt_InstOpRef.TabIndex = 24
        Me.Txt_InstOpRef.Text = "80"
        Me.Txt_InstOpRef.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Chk_InstOpRefSetMSB
        '
        Me.Chk_InstOpRefSetMSB.AutoSize = True
        Me.Chk_InstOpRefSetMSB.Checked = True
        Me.Chk_InstOpRefSetMSB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_InstOpRefSetMSB.Location = New System.Drawing.Point(71, 16)
        Me.Chk_InstOpRefSetMSB.Name = "Chk_InstOpRefSetMSB"
        Me.Chk_InstOpRefSetMSB.Size = New System.Drawing.Size(15, 14)
        Me.Chk_InstOpRefSetMSB.TabIndex = 26
        Me.Chk_InstOpRefSetMSB.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(7, 16)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(49, 13)
        Me.Label42.TabIndex = 27
        Me.Label42.Text = "Set MSB"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(246, 90)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(64, 13)
        Me.Label52.TabIndex = 31
        Me.Label52.Text = "Interval (ms)"
        '
        'Txt_PollingInterval
        '
        Me.Txt_PollingInterval.Location = New System.Drawing.Point(316, 87)
        Me.Txt_PollingInterval.MaxLength = 6
        Me.Txt_PollingInterval.Name = "Txt_PollingInterval"
        Me.Txt_PollingInterval.Size = New System.Drawing.Size(59, 20)
        Me.Txt_PollingInterval.TabIndex = 30
        Me.Txt_PollingInterval.Text = "2000"
        Me.Txt_PollingInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Combo_InstNodeId
        '
        Me.Combo_InstNodeId.FormattingEnabled = True
        Me.Combo_InstNodeId.Location = New System.Drawing.Point(297, 22)
        Me.Combo_InstNodeId.MaxLength = 4
        Me.Combo_InstNodeId.Name = "Combo_InstNodeId"
        Me.Combo_InstNodeId.Size = New System.Drawing.Size(68, 21)
        Me.Combo_InstNodeId.TabIndex = 29
        '
        'Cmd_poll
        '
        Me.Cmd_poll.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_poll.Enabled = False
        Me.Cmd_poll.Location = New System.Drawing.Point(183, 84)
        Me.Cmd_poll.Name = "Cmd_poll"
        Me.Cmd_poll.Size = New System.Drawing.Size(46, 24)
        Me.Cmd_poll.TabIndex = 25
        Me.Cmd_poll.Text = "Poll"
        Me.Cmd_poll.UseVisualStyleBackColor = False
        '
        'Combo_InstOpCode
        '
        Me.Combo_InstOpCode.ItemHeight = 13
        Me.Combo_InstOpCode.Location = New System.Drawing.Point(8, 18)
        Me.Combo_InstOpCode.Name = "Combo_InstOpCode"
        Me.Combo_InstOpCode.Size = New System.Drawing.Size(131, 21)
        Me.Combo_InstOpCode.TabIndex = 13
        '
        'Txt_InstCmdString
        '
        Me.Txt_InstCmdString.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_InstCmdString.Location = New System.Drawing.Point(6, 110)
        Me.Txt_InstCmdString.MaxLength = 32
        Me.Txt_InstCmdString.Name = "Txt_InstCmdString"
        Me.Txt_InstCmdString.ReadOnly = True
        Me.Txt_InstCmdString.Size = New System.Drawing.Size(369, 20)
        Me.Txt_InstCmdString.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(304, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(55, 13)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Node ID:"
        '
        'Cmd_Send
        '
        Me.Cmd_Send.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_Send.Enabled = False
        Me.Cmd_Send.Location = New System.Drawing.Point(71, 85)
        Me.Cmd_Send.Name = "Cmd_Send"
        Me.Cmd_Send.Size = New System.Drawing.Size(47, 24)
        Me.Cmd_Send.TabIndex = 20
        Me.Cmd_Send.Text = "Send"
        Me.Cmd_Send.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(28, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 15)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Payload Cmd:"
        '
        'Txt_InstPayload
        '
        Me.Txt_InstPayload.Location = New System.Drawing.Point(148, 61)
        Me.Txt_InstPayload.MaxLength = 128
        Me.Txt_InstPayload.Name = "Txt_InstPayload"
        Me.Txt_InstPayload.Size = New System.Drawing.Size(227, 20)
        Me.Txt_InstPayload.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(226, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 16)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Payload:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(42, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Op Code:"
        '
        'Combo_InstParaAttr
        '
        Me.Combo_InstParaAttr.Location = New System.Drawing.Point(6, 62)
        Me.Combo_InstParaAttr.Name = "Combo_InstParaAttr"
        Me.Combo_InstParaAttr.Size = New System.Drawing.Size(138, 21)
        Me.Combo_InstParaAttr.TabIndex = 14
        '
        'Tab_Response
        '
        Me.Tab_Response.BackColor = System.Drawing.Color.Transparent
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
        Me.Tab_Response.Size = New System.Drawing.Size(382, 141)
        Me.Tab_Response.TabIndex = 2
        Me.Tab_Response.Text = "Response"
        Me.Tab_Response.UseVisualStyleBackColor = True
        '
        'Tab_Output
        '
        Me.Tab_Output.BackColor = System.Drawing.Color.Transparent
        Me.Tab_Output.Controls.Add(Me.Cmd_OutputClear)
        Me.Tab_Output.Controls.Add(Me.Label20)
        Me.Tab_Output.Controls.Add(Me.Txt_OutputOpcode)
        Me.Tab_Output.Controls.Add(Me.Txt_OutputCmdStr)
        Me.Tab_Output.Controls.Add(Me.Label19)
        Me.Tab_Output.Controls.Add(Me.Label18)
        Me.Tab_Output.Controls.Add(Me.Txt_OutputPayload)
        Me.Tab_Output.Controls.Add(Me.Txt_OutputType)
        Me.Tab_Output.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Output.Name = "Tab_Output"
        Me.Tab_Output.Size = New System.Drawing.Size(382, 141)
        Me.Tab_Output.TabIndex = 3
        Me.Tab_Output.Text = "Network Output"
        Me.Tab_Output.UseVisualStyleBackColor = True
        '
        'Cmd_OutputClear
        '
        Me.Cmd_OutputClear.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_OutputClear.Location = New System.Drawing.Point(317, 64)
        Me.Cmd_OutputClear.Name = "Cmd_OutputClear"
        Me.Cmd_OutputClear.Size = New System.Drawing.Size(48, 24)
        Me.Cmd_OutputClear.TabIndex = 7
        Me.Cmd_OutputClear.Text = "Clear"
        Me.Cmd_OutputClear.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(225, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(59, 16)
        Me.Label20.TabIndex = 6
        Me.Label20.Text = "Op Code:"
        '
        'Txt_OutputOpcode
        '
        Me.Txt_OutputOpcode.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_OutputOpcode.Location = New System.Drawing.Point(210, 24)
        Me.Txt_OutputOpcode.Name = "Txt_OutputOpcode"
        Me.Txt_OutputOpcode.ReadOnly = True
        Me.Txt_OutputOpcode.Size = New System.Drawing.Size(96, 20)
        Me.Txt_OutputOpcode.TabIndex = 5
        '
        'Txt_OutputCmdStr
        '
        Me.Txt_OutputCmdStr.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_OutputCmdStr.Location = New System.Drawing.Point(19, 96)
        Me.Txt_OutputCmdStr.Name = "Txt_OutputCmdStr"
        Me.Txt_OutputCmdStr.ReadOnly = True
        Me.Txt_OutputCmdStr.Size = New System.Drawing.Size(346, 20)
        Me.Txt_OutputCmdStr.TabIndex = 4
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(104, 47)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(112, 16)
        Me.Label19.TabIndex = 3
        Me.Label19.Text = "Message Payload:"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(36, 8)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(112, 16)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Message Type:"
        '
        'Txt_OutputPayload
        '
        Me.Txt_OutputPayload.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_OutputPayload.Location = New System.Drawing.Point(19, 64)
        Me.Txt_OutputPayload.Name = "Txt_OutputPayload"
        Me.Txt_OutputPayload.ReadOnly = True
        Me.Txt_OutputPayload.Size = New System.Drawing.Size(287, 20)
        Me.Txt_OutputPayload.TabIndex = 1
        '
        'Txt_OutputType
        '
        Me.Txt_OutputType.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_OutputType.Location = New System.Drawing.Point(19, 24)
        Me.Txt_OutputType.Name = "Txt_OutputType"
        Me.Txt_OutputType.ReadOnly = True
        Me.Txt_OutputType.Size = New System.Drawing.Size(112, 20)
        Me.Txt_OutputType.TabIndex = 0
        '
        'Tab_Diag
        '
        Me.Tab_Diag.Controls.Add(Me.Cmd_DiagClear)
        Me.Tab_Diag.Controls.Add(Me.Label32)
        Me.Tab_Diag.Controls.Add(Me.Label33)
        Me.Tab_Diag.Controls.Add(Me.Txt_DiagValue)
        Me.Tab_Diag.Controls.Add(Me.Txt_DiagSystem)
        Me.Tab_Diag.Controls.Add(Me.Txt_DiagCmdStr)
        Me.Tab_Diag.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Diag.Name = "Tab_Diag"
        Me.Tab_Diag.Size = New System.Drawing.Size(382, 141)
        Me.Tab_Diag.TabIndex = 4
        Me.Tab_Diag.Text = "Diagnostics"
        Me.Tab_Diag.UseVisualStyleBackColor = True
        '
        'Cmd_DiagClear
        '
        Me.Cmd_DiagClear.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_DiagClear.Location = New System.Drawing.Point(244, 45)
        Me.Cmd_DiagClear.Name = "Cmd_DiagClear"
        Me.Cmd_DiagClear.Size = New System.Drawing.Size(72, 24)
        Me.Cmd_DiagClear.TabIndex = 12
        Me.Cmd_DiagClear.Text = "Clear"
        Me.Cmd_DiagClear.UseVisualStyleBackColor = False
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(180, 21)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(48, 16)
        Me.Label32.TabIndex = 11
        Me.Label32.Text = "Value:"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(65, 21)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(48, 16)
        Me.Label33.TabIndex = 10
        Me.Label33.Text = "System:"
        '
        'Txt_DiagValue
        '
        Me.Txt_DiagValue.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_DiagValue.Location = New System.Drawing.Point(172, 45)
        Me.Txt_DiagValue.Name = "Txt_DiagValue"
        Me.Txt_DiagValue.ReadOnly = True
        Me.Txt_DiagValue.Size = New System.Drawing.Size(56, 20)
        Me.Txt_DiagValue.TabIndex = 9
        '
        'Txt_DiagSystem
        '
        Me.Txt_DiagSystem.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_DiagSystem.Location = New System.Drawing.Point(20, 45)
        Me.Txt_DiagSystem.Name = "Txt_DiagSystem"
        Me.Txt_DiagSystem.ReadOnly = True
        Me.Txt_DiagSystem.Size = New System.Drawing.Size(128, 20)
        Me.Txt_DiagSystem.TabIndex = 8
        '
        'Txt_DiagCmdStr
        '
        Me.Txt_DiagCmdStr.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_DiagCmdStr.Location = New System.Drawing.Point(20, 85)
        Me.Txt_DiagCmdStr.Name = "Txt_DiagCmdStr"
        Me.Txt_DiagCmdStr.ReadOnly = True
        Me.Txt_DiagCmdStr.Size = New System.Drawing.Size(208, 20)
        Me.Txt_DiagCmdStr.TabIndex = 7
        '
        'Tab_Data
        '
        Me.Tab_Data.Controls.Add(Me.cmd_dataClear)
        Me.Tab_Data.Controls.Add(Me.Txt_DataText)
        Me.Tab_Data.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Data.Name = "Tab_Data"
        Me.Tab_Data.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Data.Size = New System.Drawing.Size(382, 141)
        Me.Tab_Data.TabIndex = 5
        Me.Tab_Data.Text = "Data"
        Me.Tab_Data.UseVisualStyleBackColor = True
        '
        'cmd_dataClear
        '
        Me.cmd_dataClear.Location = New System.Drawing.Point(308, 28)
        Me.cmd_dataClear.Name = "cmd_dataClear"
        Me.cmd_dataClear.Size = New System.Drawing.Size(67, 26)
        Me.cmd_dataClear.TabIndex = 1
        Me.cmd_dataClear.Text = "Clear"
        Me.cmd_dataClear.UseVisualStyleBackColor = True
        '
        'Txt_DataText
        '
        Me.Txt_DataText.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_DataText.Location = New System.Drawing.Point(6, 6)
        Me.Txt_DataText.MaxLength = 32684
        Me.Txt_DataText.Multiline = True
        Me.Txt_DataText.Name = "Txt_DataText"
        Me.Txt_DataText.ReadOnly = True
        Me.Txt_DataText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Txt_DataText.Size = New System.Drawing.Size(296, 129)
        Me.Txt_DataText.TabIndex = 0
        '
        'Notification
        '
        Me.Notification.Controls.Add(Me.Label56)
        Me.Notification.Controls.Add(Me.Chk_StartupScan)
        Me.Notification.Controls.Add(Me.Chk_Acks)
        Me.Notification.Controls.Add(Me.Label39)
        Me.Notification.Controls.Add(Me.Cmd_MsgLogOn)
        Me.Notification.Controls.Add(Me.Txt_AutoManual)
        Me.Notification.Controls.Add(Me.Cmd_NotifyClear)
        Me.Notification.Controls.Add(Me.Txt_Notify)
        Me.Notification.Controls.Add(Me.Lbl_Scanning)
        Me.Notification.Location = New System.Drawing.Point(0, 64)
        Me.Notification.Name = "Notification"
        Me.Notification.Size = New System.Drawing.Size(390, 290)
        Me.Notification.TabIndex = 4
        Me.Notification.TabStop = False
        Me.Notification.Text = "Notification"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(270, 254)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(81, 13)
        Me.Label56.TabIndex = 13
        Me.Label56.Text = "Scan at Startup"
        '
        'Chk_StartupScan
        '
        Me.Chk_StartupScan.AutoSize = True
        Me.Chk_StartupScan.Location = New System.Drawing.Point(355, 255)
        Me.Chk_StartupScan.Name = "Chk_StartupScan"
        Me.Chk_StartupScan.Size = New System.Drawing.Size(15, 14)
        Me.Chk_StartupScan.TabIndex = 12
        Me.Chk_StartupScan.UseVisualStyleBackColor = True
        '
        'Chk_Acks
        '
        Me.Chk_Acks.Location = New System.Drawing.Point(355, 233)
        Me.Chk_Acks.Name = "Chk_Acks"
        Me.Chk_Acks.Size = New System.Drawing.Size(24, 16)
        Me.Chk_Acks.TabIndex = 10
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(285, 234)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(64, 16)
        Me.Label39.TabIndex = 9
        Me.Label39.Text = "Send ACKs"
        '
        'Cmd_MsgLogOn
        '
        Me.Cmd_MsgLogOn.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_MsgLogOn.Location = New System.Drawing.Point(74, 248)
        Me.Cmd_MsgLogOn.Name = "Cmd_MsgLogOn"
        Me.Cmd_MsgLogOn.Size = New System.Drawing.Size(88, 24)
        Me.Cmd_MsgLogOn.TabIndex = 8
        Me.Cmd_MsgLogOn.Text = "Log Messages"
        Me.Cmd_MsgLogOn.UseVisualStyleBackColor = False
        '
        'Txt_AutoManual
        '
        Me.Txt_AutoManual.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_AutoManual.Location = New System.Drawing.Point(168, 248)
        Me.Txt_AutoManual.Name = "Txt_AutoManual"
        Me.Txt_AutoManual.Size = New System.Drawing.Size(96, 24)
        Me.Txt_AutoManual.TabIndex = 2
        Me.Txt_AutoManual.Text = "Auto Cmd"
        Me.Txt_AutoManual.UseVisualStyleBackColor = False
        '
        'Cmd_NotifyClear
        '
        Me.Cmd_NotifyClear.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_NotifyClear.Location = New System.Drawing.Point(12, 248)
        Me.Cmd_NotifyClear.Name = "Cmd_NotifyClear"
        Me.Cmd_NotifyClear.Size = New System.Drawing.Size(56, 24)
        Me.Cmd_NotifyClear.TabIndex = 1
        Me.Cmd_NotifyClear.Text = "Clear"
        Me.Cmd_NotifyClear.UseVisualStyleBackColor = False
        '
        'Txt_Notify
        '
        Me.Txt_Notify.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_Notify.Location = New System.Drawing.Point(8, 16)
        Me.Txt_Notify.Multiline = True
        Me.Txt_Notify.Name = "Txt_Notify"
        Me.Txt_Notify.ReadOnly = True
        Me.Txt_Notify.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Txt_Notify.Size = New System.Drawing.Size(371, 208)
        Me.Txt_Notify.TabIndex = 0
        '
        'Lbl_Scanning
        '
        Me.Lbl_Scanning.AutoSize = True
        Me.Lbl_Scanning.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lbl_Scanning.ForeColor = System.Drawing.Color.Red
        Me.Lbl_Scanning.Location = New System.Drawing.Point(76, 225)
        Me.Lbl_Scanning.Name = "Lbl_Scanning"
        Me.Lbl_Scanning.Size = New System.Drawing.Size(165, 20)
        Me.Lbl_Scanning.TabIndex = 11
        Me.Lbl_Scanning.Text = "Scanning the Network"
        Me.Lbl_Scanning.Visible = False
        '
        'Mnu_UnboundNodeFunctions
        '
        Me.Mnu_UnboundNodeFunctions.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Mnu_Remove, Me.Mnu_Select})
        '
        'Mnu_Remove
        '
        Me.Mnu_Remove.Index = 0
        Me.Mnu_Remove.Text = "Delete"
        '
        'Mnu_Select
        '
        Me.Mnu_Select.Index = 1
        Me.Mnu_Select.Text = "Select"
        '
        'Tab_BindNode
        '
        Me.Tab_BindNode.BackColor = System.Drawing.Color.Transparent
        Me.Tab_BindNode.Controls.Add(Me.Txt_BindNeighbor)
        Me.Tab_BindNode.Controls.Add(Me.Txt_BindHops)
        Me.Tab_BindNode.Controls.Add(Me.Label34)
        Me.Tab_BindNode.Controls.Add(Me.Lst_UnboundNodes)
        Me.Tab_BindNode.Controls.Add(Me.Txt_BindESN)
        Me.Tab_BindNode.Controls.Add(Me.Cmd_BindClear)
        Me.Tab_BindNode.Controls.Add(Me.Cmd_BindSend)
        Me.Tab_BindNode.Controls.Add(Me.Label29)
        Me.Tab_BindNode.Controls.Add(Me.Label28)
        Me.Tab_BindNode.Controls.Add(Me.Label23)
        Me.Tab_BindNode.Controls.Add(Me.Label27)
        Me.Tab_BindNode.Controls.Add(Me.Txt_BindNodeId)
        Me.Tab_BindNode.Controls.Add(Me.Cmd_Master)
        Me.Tab_BindNode.Location = New System.Drawing.Point(4, 22)
        Me.Tab_BindNode.Name = "Tab_BindNode"
        Me.Tab_BindNode.Size = New System.Drawing.Size(382, 141)
        Me.Tab_BindNode.TabIndex = 2
        Me.Tab_BindNode.Text = "Binding"
        Me.Tab_BindNode.UseVisualStyleBackColor = True
        Me.Tab_BindNode.Visible = False
        '
        'Txt_BindNeighbor
        '
        Me.Txt_BindNeighbor.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_BindNeighbor.Location = New System.Drawing.Point(16, 63)
        Me.Txt_BindNeighbor.Name = "Txt_BindNeighbor"
        Me.Txt_BindNeighbor.Size = New System.Drawing.Size(64, 20)
        Me.Txt_BindNeighbor.TabIndex = 22
        '
        'Txt_BindHops
        '
        Me.Txt_BindHops.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_BindHops.Location = New System.Drawing.Point(196, 24)
        Me.Txt_BindHops.MaxLength = 2
        Me.Txt_BindHops.Name = "Txt_BindHops"
        Me.Txt_BindHops.Size = New System.Drawing.Size(24, 20)
        Me.Txt_BindHops.TabIndex = 26
        Me.Txt_BindHops.Text = "01"
        Me.Txt_BindHops.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(266, 8)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(104, 16)
        Me.Label34.TabIndex = 32
        Me.Label34.Text = "Unbound Nodes:"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lst_UnboundNodes
        '
        Me.Lst_UnboundNodes.ContextMenu = Me.Mnu_UnboundNodeFunctions
        Me.Lst_UnboundNodes.Location = New System.Drawing.Point(255, 24)
        Me.Lst_UnboundNodes.Name = "Lst_UnboundNodes"
        Me.Lst_UnboundNodes.ScrollAlwaysVisible = True
        Me.Lst_UnboundNodes.Size = New System.Drawing.Size(120, 69)
        Me.Lst_UnboundNodes.TabIndex = 31
        '
        'Txt_BindESN
        '
        Me.Txt_BindESN.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Txt_BindESN.Location = New System.Drawing.Point(8, 24)
        Me.Txt_BindESN.Name = "Txt_BindESN"
        Me.Txt_BindESN.ReadOnly = True
        Me.Txt_BindESN.Size = New System.Drawing.Size(88, 20)
        Me.Txt_BindESN.TabIndex = 30
        '
        'Cmd_BindClear
        '
        Me.Cmd_BindClear.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_BindClear.Location = New System.Drawing.Point(16, 99)
        Me.Cmd_BindClear.Name = "Cmd_BindClear"
        Me.Cmd_BindClear.Size = New System.Drawing.Size(72, 24)
        Me.Cmd_BindClear.TabIndex = 29
        Me.Cmd_BindClear.Text = "Clear"
        Me.Cmd_BindClear.UseVisualStyleBackColor = False
        '
        'Cmd_BindSend
        '
        Me.Cmd_BindSend.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_BindSend.Location = New System.Drawing.Point(131, 99)
        Me.Cmd_BindSend.Name = "Cmd_BindSend"
        Me.Cmd_BindSend.Size = New System.Drawing.Size(80, 24)
        Me.Cmd_BindSend.TabIndex = 28
        Me.Cmd_BindSend.Text = "Bind Node"
        Me.Cmd_BindSend.UseVisualStyleBackColor = False
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(183, 8)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(66, 19)
        Me.Label29.TabIndex = 27
        Me.Label29.Text = "Max Hops:"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(119, 8)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 13)
        Me.Label28.TabIndex = 25
        Me.Label28.Text = "Node ID:"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(28, 8)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(48, 16)
        Me.Label23.TabIndex = 23
        Me.Label23.Text = "ESN:"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(16, 47)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(64, 19)
        Me.Label27.TabIndex = 24
        Me.Label27.Text = "Neighbor:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Txt_BindNodeId
        '
        Me.Txt_BindNodeId.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_BindNodeId.Location = New System.Drawing.Point(122, 24)
        Me.Txt_BindNodeId.MaxLength = 4
        Me.Txt_BindNodeId.Name = "Txt_BindNodeId"
        Me.Txt_BindNodeId.Size = New System.Drawing.Size(40, 20)
        Me.Txt_BindNodeId.TabIndex = 21
        Me.Txt_BindNodeId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Cmd_Master
        '
        Me.Cmd_Master.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_Master.Location = New System.Drawing.Point(255, 99)
        Me.Cmd_Master.Name = "Cmd_Master"
        Me.Cmd_Master.Size = New System.Drawing.Size(88, 24)
        Me.Cmd_Master.TabIndex = 11
        Me.Cmd_Master.Text = "Global Master"
        Me.Cmd_Master.UseVisualStyleBackColor = False
        '
        'Tab_ConfgHost
        '
        Me.Tab_ConfgHost.BackColor = System.Drawing.Color.Transparent
        Me.Tab_ConfgHost.Controls.Add(Me.GroupBox2)
        Me.Tab_ConfgHost.Controls.Add(Me.GroupBox5)
        Me.Tab_ConfgHost.Controls.Add(Me.GroupBox1)
        Me.Tab_ConfgHost.Controls.Add(Me.Cmd_ConfigureHost)
        Me.Tab_ConfgHost.Location = New System.Drawing.Point(4, 22)
        Me.Tab_ConfgHost.Name = "Tab_ConfgHost"
        Me.Tab_ConfgHost.Size = New System.Drawing.Size(382, 141)
        Me.Tab_ConfgHost.TabIndex = 1
        Me.Tab_ConfgHost.Text = "Setup Master"
        Me.Tab_ConfgHost.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Txt_Encryp_Key)
        Me.GroupBox2.Controls.Add(Me.Txt_Encryp_Mode)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 48)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Encryption"
        '
        'Txt_Encryp_Key
        '
        Me.Txt_Encryp_Key.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Encryp_Key.Location = New System.Drawing.Point(116, 16)
        Me.Txt_Encryp_Key.MaxLength = 1
        Me.Txt_Encryp_Key.Name = "Txt_Encryp_Key"
        Me.Txt_Encryp_Key.Size = New System.Drawing.Size(24, 20)
        Me.Txt_Encryp_Key.TabIndex = 9
        Me.Txt_Encryp_Key.Text = "0"
        Me.Txt_Encryp_Key.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_Encryp_Mode
        '
        Me.Txt_Encryp_Mode.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_Encryp_Mode.Location = New System.Drawing.Point(50, 16)
        Me.Txt_Encryp_Mode.MaxLength = 1
        Me.Txt_Encryp_Mode.Name = "Txt_Encryp_Mode"
        Me.Txt_Encryp_Mode.Size = New System.Drawing.Size(24, 20)
        Me.Txt_Encryp_Mode.TabIndex = 8
        Me.Txt_Encryp_Mode.Text = "0"
        Me.Txt_Encryp_Mode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(80, 16)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(30, 24)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "Key"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(8, 16)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(36, 24)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "Mode"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.Txt_HostNID)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.Txt_HostNodeId)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(160, 64)
        Me.GroupBox5.TabIndex = 15
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "General"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(16, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(58, 16)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "Node ID:"
        '
        'Txt_HostNID
        '
        Me.Txt_HostNID.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_HostNID.Location = New System.Drawing.Point(88, 32)
        Me.Txt_HostNID.MaxLength = 4
        Me.Txt_HostNID.Name = "Txt_HostNID"
        Me.Txt_HostNID.Size = New System.Drawing.Size(32, 20)
        Me.Txt_HostNID.TabIndex = 0
        Me.Txt_HostNID.Text = "0007"
        Me.Txt_HostNID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(72, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(64, 16)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Network ID:"
        '
        'Txt_HostNodeId
        '
        Me.Txt_HostNodeId.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_HostNodeId.Location = New System.Drawing.Point(24, 32)
        Me.Txt_HostNodeId.MaxLength = 4
        Me.Txt_HostNodeId.Name = "Txt_HostNodeId"
        Me.Txt_HostNodeId.Size = New System.Drawing.Size(32, 20)
        Me.Txt_HostNodeId.TabIndex = 2
        Me.Txt_HostNodeId.Text = "0001"
        Me.Txt_HostNodeId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Txt_HostBecanFreq)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.Txt_HostWarn)
        Me.GroupBox1.Controls.Add(Me.Txt_HostBad)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Location = New System.Drawing.Point(204, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(152, 80)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Connectivity"
        '
        'Txt_HostBecanFreq
        '
        Me.Txt_HostBecanFreq.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_HostBecanFreq.Location = New System.Drawing.Point(80, 48)
        Me.Txt_HostBecanFreq.MaxLength = 2
        Me.Txt_HostBecanFreq.Name = "Txt_HostBecanFreq"
        Me.Txt_HostBecanFreq.Size = New System.Drawing.Size(32, 20)
        Me.Txt_HostBecanFreq.TabIndex = 13
        Me.Txt_HostBecanFreq.Text = "1C"
        Me.Txt_HostBecanFreq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(16, 48)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(48, 16)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "Beacon"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Txt_HostWarn
        '
        Me.Txt_HostWarn.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_HostWarn.Location = New System.Drawing.Point(56, 16)
        Me.Txt_HostWarn.MaxLength = 1
        Me.Txt_HostWarn.Name = "Txt_HostWarn"
        Me.Txt_HostWarn.Size = New System.Drawing.Size(24, 20)
        Me.Txt_HostWarn.TabIndex = 7
        Me.Txt_HostWarn.Text = "2"
        Me.Txt_HostWarn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_HostBad
        '
        Me.Txt_HostBad.BackColor = System.Drawing.SystemColors.Window
        Me.Txt_HostBad.Location = New System.Drawing.Point(112, 16)
        Me.Txt_HostBad.MaxLength = 1
        Me.Txt_HostBad.Name = "Txt_HostBad"
        Me.Txt_HostBad.Size = New System.Drawing.Size(24, 20)
        Me.Txt_HostBad.TabIndex = 8
        Me.Txt_HostBad.Text = "3"
        Me.Txt_HostBad.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(8, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(48, 16)
        Me.Label25.TabIndex = 11
        Me.Label25.Text = "Blnking:"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(82, 20)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(24, 16)
        Me.Label26.TabIndex = 12
        Me.Label26.Text = "Off:"
        '
        'Cmd_ConfigureHost
        '
        Me.Cmd_ConfigureHost.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.Cmd_ConfigureHost.Location = New System.Drawing.Point(215, 96)
        Me.Cmd_ConfigureHost.Name = "Cmd_ConfigureHost"
        Me.Cmd_ConfigureHost.Size = New System.Drawing.Size(128, 24)
        Me.Cmd_ConfigureHost.TabIndex = 10
        Me.Cmd_ConfigureHost.Text = "Configure Node"
        Me.Cmd_ConfigureHost.UseVisualStyleBackColor = False
        '
        'Tab_Auto
        '
        Me.Tab_Auto.Controls.Add(Me.Tab_ConfgHost)
        Me.Tab_Auto.Controls.Add(Me.Tab_BindNode)
        Me.Tab_Auto.Controls.Add(Me.Tab_Modes)
        Me.Tab_Auto.Controls.Add(Me.Tab_GeneralIO)
        Me.Tab_Auto.Controls.Add(Me.Tab_EdgeDet)
        Me.Tab_Auto.Controls.Add(Me.Tab_PulseCnt)
        Me.Tab_Auto.ItemSize = New System.Drawing.Size(61, 18)
        Me.Tab_Auto.Location = New System.Drawing.Point(0, 360)
        Me.Tab_Auto.Name = "Tab_Auto"
        Me.Tab_Auto.SelectedIndex = 0
        Me.Tab_Auto.Size = New System.Drawing.Size(390, 167)
        Me.Tab_Auto.TabIndex = 6
        Me.Tab_Auto.Visible = False
        '
        'Tab_Modes
        '
        Me.Tab_Modes.Controls.Add(Me.GroupBox14)
        Me.Tab_Modes.Controls.Add(Me.GroupBox11)
        Me.Tab_Modes.Location = New System.Drawing.Point(4, 22)
        Me.Tab_Modes.Name = "Tab_Modes"
        Me.Tab_Modes.Size = New System.Drawing.Size(382, 141)
        Me.Tab_Modes.TabIndex = 5
        Me.Tab_Modes.Text = "Sleep"
        Me.Tab_Modes.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Txt_ModeNodeId)
        Me.GroupBox14.Controls.Add(Me.Txt_ModeSleepDuration)
        Me.GroupBox14.Controls.Add(Me.Txt_ModeSleepLevel)
        Me.GroupBox14.Controls.Add(Me.Cmd_ModeFieldConf)
        Me.GroupBox14.Controls.Add(Me.Label53)
        Me.GroupBox14.Controls.Add(Me.Label47)
        Me.GroupBox14.Controls.Add(Me.Label48)
        Me.GroupBox14.Location = New System.Drawing.Point(168, 10)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(147, 120)
        Me.GroupBox14.TabIndex = 2
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Field Node Sleep"
        '
        'Txt_ModeNodeId
        '
        Me.Txt_ModeNodeId.Location = New System.Drawing.Point(83, 29)
        Me.Txt_ModeNodeId.MaxLength = 4
        Me.Txt_ModeNodeId.Name = "Txt_ModeNodeId"
        Me.Txt_ModeNodeId.Size = New System.Drawing.Size(52, 20)
        Me.Txt_ModeNodeId.TabIndex = 6
        Me.Txt_ModeNodeId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_ModeSleepDuration
        '
        Me.Txt_ModeSleepDuration.Location = New System.Drawing.Point(9, 67)
        Me.Txt_ModeSleepDuration.MaxLength = 8
        Me.Txt_ModeSleepDuration.Name = "Txt_ModeSleepDuration"
        Me.Txt_ModeSleepDuration.Size = New System.Drawing.Size(64, 20)
        Me.Txt_ModeSleepDuration.TabIndex = 4
        Me.Txt_ModeSleepDuration.Text = "00000000"
        Me.Txt_ModeSleepDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_ModeSleepLevel
        '
        Me.Txt_ModeSleepLevel.Location = New System.Drawing.Point(9, 29)
        Me.Txt_ModeSleepLevel.Name = "Txt_ModeSleepLevel"
        Me.Txt_ModeSleepLevel.ReadOnly = True
        Me.Txt_ModeSleepLevel.Size = New System.Drawing.Size(64, 20)
        Me.Txt_ModeSleepLevel.TabIndex = 3
        Me.Txt_ModeSleepLevel.Text = "No Sleep"
        Me.Txt_ModeSleepLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Cmd_ModeFieldConf
        '
        Me.Cmd_ModeFieldConf.Location = New System.Drawing.Point(30, 91)
        Me.Cmd_ModeFieldConf.Name = "Cmd_ModeFieldConf"
        Me.Cmd_ModeFieldConf.Size = New System.Drawing.Size(64, 23)
        Me.Cmd_ModeFieldConf.TabIndex = 0
        Me.Cmd_ModeFieldConf.Text = "Configure"
        Me.Cmd_ModeFieldConf.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(87, 13)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(47, 13)
        Me.Label53.TabIndex = 7
        Me.Label53.Text = "Node ID"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(10, 13)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(63, 13)
        Me.Label47.TabIndex = 1
        Me.Label47.Text = "Sleep Level"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(10, 51)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(47, 13)
        Me.Label48.TabIndex = 2
        Me.Label48.Text = "Duration"
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Cmd_ModeMasterStart)
        Me.GroupBox11.Controls.Add(Me.Txt_ModeMasterConf)
        Me.GroupBox11.Controls.Add(Me.Txt_ModeMasterSync)
        Me.GroupBox11.Controls.Add(Me.Txt_ModeMasterRest)
        Me.GroupBox11.Controls.Add(Me.Label44)
        Me.GroupBox11.Controls.Add(Me.Label43)
        Me.GroupBox11.Location = New System.Drawing.Point(7, 10)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(155, 120)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Master Sleep"
        '
        'Cmd_ModeMasterStart
        '
        Me.Cmd_ModeMasterStart.Location = New System.Drawing.Point(79, 87)
        Me.Cmd_ModeMasterStart.Name = "Cmd_ModeMasterStart"
        Me.Cmd_ModeMasterStart.Size = New System.Drawing.Size(70, 26)
        Me.Cmd_ModeMasterStart.TabIndex = 7
        Me.Cmd_ModeMasterStart.Text = "Start Sleep"
        Me.Cmd_ModeMasterStart.UseVisualStyleBackColor = True
        '
        'Txt_ModeMasterConf
        '
        Me.Txt_ModeMasterConf.Location = New System.Drawing.Point(6, 89)
        Me.Txt_ModeMasterConf.Name = "Txt_ModeMasterConf"
        Me.Txt_ModeMasterConf.Size = New System.Drawing.Size(67, 24)
        Me.Txt_ModeMasterConf.TabIndex = 2
        Me.Txt_ModeMasterConf.Text = "Configure"
        Me.Txt_ModeMasterConf.UseVisualStyleBackColor = True
        '
        'Txt_ModeMasterSync
        '
        Me.Txt_ModeMasterSync.Location = New System.Drawing.Point(61, 58)
        Me.Txt_ModeMasterSync.MaxLength = 4
        Me.Txt_ModeMasterSync.Name = "Txt_ModeMasterSync"
        Me.Txt_ModeMasterSync.Size = New System.Drawing.Size(34, 20)
        Me.Txt_ModeMasterSync.TabIndex = 1
        Me.Txt_ModeMasterSync.Text = "0000"
        Me.Txt_ModeMasterSync.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_ModeMasterRest
        '
        Me.Txt_ModeMasterRest.Location = New System.Drawing.Point(61, 19)
        Me.Txt_ModeMasterRest.MaxLength = 8
        Me.Txt_ModeMasterRest.Name = "Txt_ModeMasterRest"
        Me.Txt_ModeMasterRest.Size = New System.Drawing.Size(63, 20)
        Me.Txt_ModeMasterRest.TabIndex = 0
        Me.Txt_ModeMasterRest.Text = "00000000"
        Me.Txt_ModeMasterRest.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(8, 58)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(31, 13)
        Me.Label44.TabIndex = 5
        Me.Label44.Text = "Sync"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(10, 22)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(29, 13)
        Me.Label43.TabIndex = 4
        Me.Label43.Text = "Rest"
        '
        'Tab_GeneralIO
        '
        Me.Tab_GeneralIO.Controls.Add(Me.GroupBox6)
        Me.Tab_GeneralIO.Location = New System.Drawing.Point(4, 22)
        Me.Tab_GeneralIO.Name = "Tab_GeneralIO"
        Me.Tab_GeneralIO.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_GeneralIO.Size = New System.Drawing.Size(382, 141)
        Me.Tab_GeneralIO.TabIndex = 3
        Me.Tab_GeneralIO.Text = "General IO"
        Me.Tab_GeneralIO.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label54)
        Me.GroupBox6.Controls.Add(Me.Cmd_DataMode)
        Me.GroupBox6.Controls.Add(Me.Txt_GenIONodeId)
        Me.GroupBox6.Controls.Add(Me.Txt_IOReadValue)
        Me.GroupBox6.Controls.Add(Me.Label38)
        Me.GroupBox6.Controls.Add(Me.Txt_IOReadAnaDig)
        Me.GroupBox6.Controls.Add(Me.Label37)
        Me.GroupBox6.Controls.Add(Me.Txt_IOConfigHighLow)
        Me.GroupBox6.Controls.Add(Me.Txt_IOConfigAnaDig)
        Me.GroupBox6.Controls.Add(Me.Cmd_IORead)
        Me.GroupBox6.Controls.Add(Me.CMD_IOConfig)
        Me.GroupBox6.Controls.Add(Me.Txt_IOConfigInOut)
        Me.GroupBox6.Controls.Add(Me.Label31)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.Txt_IOPIN)
        Me.GroupBox6.Controls.Add(Me.Label40)
        Me.GroupBox6.Controls.Add(Me.Label30)
        Me.GroupBox6.Location = New System.Drawing.Point(19, 0)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(337, 138)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Pin Configuration"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(245, 11)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(50, 13)
        Me.Label54.TabIndex = 18
        Me.Label54.Text = "Node ID:"
        '
        'Cmd_DataMode
        '
        Me.Cmd_DataMode.Location = New System.Drawing.Point(223, 98)
        Me.Cmd_DataMode.Name = "Cmd_DataMode"
        Me.Cmd_DataMode.Size = New System.Drawing.Size(82, 25)
        Me.Cmd_DataMode.TabIndex = 11
        Me.Cmd_DataMode.Text = "Data Mode"
        Me.Cmd_DataMode.UseVisualStyleBackColor = True
        '
        'Txt_GenIONodeId
        '
        Me.Txt_GenIONodeId.Location = New System.Drawing.Point(242, 39)
        Me.Txt_GenIONodeId.MaxLength = 4
        Me.Txt_GenIONodeId.Name = "Txt_GenIONodeId"
        Me.Txt_GenIONodeId.Size = New System.Drawing.Size(51, 20)
        Me.Txt_GenIONodeId.TabIndex = 17
        Me.Txt_GenIONodeId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_IOReadValue
        '
        Me.Txt_IOReadValue.Location = New System.Drawing.Point(109, 103)
        Me.Txt_IOReadValue.MaxLength = 3
        Me.Txt_IOReadValue.Name = "Txt_IOReadValue"
        Me.Txt_IOReadValue.ReadOnly = True
        Me.Txt_IOReadValue.Size = New System.Drawing.Size(90, 20)
        Me.Txt_IOReadValue.TabIndex = 15
        Me.Txt_IOReadValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(126, 66)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(37, 13)
        Me.Label38.TabIndex = 14
        Me.Label38.Text = "A or D"
        '
        'Txt_IOReadAnaDig
        '
        Me.Txt_IOReadAnaDig.Location = New System.Drawing.Point(169, 63)
        Me.Txt_IOReadAnaDig.MaxLength = 3
        Me.Txt_IOReadAnaDig.Name = "Txt_IOReadAnaDig"
        Me.Txt_IOReadAnaDig.ReadOnly = True
        Me.Txt_IOReadAnaDig.Size = New System.Drawing.Size(30, 20)
        Me.Txt_IOReadAnaDig.TabIndex = 13
        Me.Txt_IOReadAnaDig.Text = "ana"
        Me.Txt_IOReadAnaDig.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 65)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(37, 13)
        Me.Label37.TabIndex = 12
        Me.Label37.Text = "A or D"
        '
        'Txt_IOConfigHighLow
        '
        Me.Txt_IOConfigHighLow.Location = New System.Drawing.Point(71, 105)
        Me.Txt_IOConfigHighLow.MaxLength = 3
        Me.Txt_IOConfigHighLow.Name = "Txt_IOConfigHighLow"
        Me.Txt_IOConfigHighLow.ReadOnly = True
        Me.Txt_IOConfigHighLow.Size = New System.Drawing.Size(29, 20)
        Me.Txt_IOConfigHighLow.TabIndex = 5
        Me.Txt_IOConfigHighLow.Text = "high"
        Me.Txt_IOConfigHighLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_IOConfigAnaDig
        '
        Me.Txt_IOConfigAnaDig.Location = New System.Drawing.Point(71, 61)
        Me.Txt_IOConfigAnaDig.MaxLength = 3
        Me.Txt_IOConfigAnaDig.Name = "Txt_IOConfigAnaDig"
        Me.Txt_IOConfigAnaDig.ReadOnly = True
        Me.Txt_IOConfigAnaDig.Size = New System.Drawing.Size(29, 20)
        Me.Txt_IOConfigAnaDig.TabIndex = 11
        Me.Txt_IOConfigAnaDig.Text = "dig"
        Me.Txt_IOConfigAnaDig.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Cmd_IORead
        '
        Me.Cmd_IORead.Location = New System.Drawing.Point(129, 35)
        Me.Cmd_IORead.Name = "Cmd_IORead"
        Me.Cmd_IORead.Size = New System.Drawing.Size(70, 19)
        Me.Cmd_IORead.TabIndex = 10
        Me.Cmd_IORead.Text = "Read"
        Me.Cmd_IORead.UseVisualStyleBackColor = True
        '
        'CMD_IOConfig
        '
        Me.CMD_IOConfig.Location = New System.Drawing.Point(18, 36)
        Me.CMD_IOConfig.Name = "CMD_IOConfig"
        Me.CMD_IOConfig.Size = New System.Drawing.Size(82, 19)
        Me.CMD_IOConfig.TabIndex = 9
        Me.CMD_IOConfig.Text = "Configure"
        Me.CMD_IOConfig.UseVisualStyleBackColor = True
        '
        'Txt_IOConfigInOut
        '
        Me.Txt_IOConfigInOut.Location = New System.Drawing.Point(71, 84)
        Me.Txt_IOConfigInOut.MaxLength = 3
        Me.Txt_IOConfigInOut.Name = "Txt_IOConfigInOut"
        Me.Txt_IOConfigInOut.ReadOnly = True
        Me.Txt_IOConfigInOut.Size = New System.Drawing.Size(29, 20)
        Me.Txt_IOConfigInOut.TabIndex = 8
        Me.Txt_IOConfigInOut.Text = "out"
        Me.Txt_IOConfigInOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 84)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(55, 13)
        Me.Label31.TabIndex = 7
        Me.Label31.Text = "Digital I/O"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(41, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(32, 13)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "Pin #"
        '
        'Txt_IOPIN
        '
        Me.Txt_IOPIN.Location = New System.Drawing.Point(111, 13)
        Me.Txt_IOPIN.MaxLength = 1
        Me.Txt_IOPIN.Name = "Txt_IOPIN"
        Me.Txt_IOPIN.Size = New System.Drawing.Size(25, 20)
        Me.Txt_IOPIN.TabIndex = 2
        Me.Txt_IOPIN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(134, 87)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(34, 13)
        Me.Label40.TabIndex = 16
        Me.Label40.Text = "Value"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 106)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(64, 13)
        Me.Label30.TabIndex = 6
        Me.Label30.Text = "Digital State"
        '
        'Tab_EdgeDet
        '
        Me.Tab_EdgeDet.Controls.Add(Me.GroupBox7)
        Me.Tab_EdgeDet.Location = New System.Drawing.Point(4, 22)
        Me.Tab_EdgeDet.Name = "Tab_EdgeDet"
        Me.Tab_EdgeDet.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_EdgeDet.Size = New System.Drawing.Size(382, 141)
        Me.Tab_EdgeDet.TabIndex = 4
        Me.Tab_EdgeDet.Text = "EdgeDet"
        Me.Tab_EdgeDet.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label55)
        Me.GroupBox7.Controls.Add(Me.Cmd_EdgeIOStop)
        Me.GroupBox7.Controls.Add(Me.Cmd_IntAlarm)
        Me.GroupBox7.Controls.Add(Me.Txt_EdgeNodeID)
        Me.GroupBox7.Controls.Add(Me.Txt_IntAlarmRiseFall)
        Me.GroupBox7.Location = New System.Drawing.Point(62, 19)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(245, 100)
        Me.GroupBox7.TabIndex = 14
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Edge Detection"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(163, 16)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(50, 13)
        Me.Label55.TabIndex = 13
        Me.Label55.Text = "Node ID:"
        '
        'Cmd_EdgeIOStop
        '
        Me.Cmd_EdgeIOStop.Location = New System.Drawing.Point(132, 64)
        Me.Cmd_EdgeIOStop.Name = "Cmd_EdgeIOStop"
        Me.Cmd_EdgeIOStop.Size = New System.Drawing.Size(107, 26)
        Me.Cmd_EdgeIOStop.TabIndex = 9
        Me.Cmd_EdgeIOStop.Text = "Stop All"
        Me.Cmd_EdgeIOStop.UseVisualStyleBackColor = True
        '
        'Cmd_IntAlarm
        '
        Me.Cmd_IntAlarm.Location = New System.Drawing.Point(10, 64)
        Me.Cmd_IntAlarm.Name = "Cmd_IntAlarm"
        Me.Cmd_IntAlarm.Size = New System.Drawing.Size(115, 25)
        Me.Cmd_IntAlarm.TabIndex = 12
        Me.Cmd_IntAlarm.Text = "Start Edge Detect"
        Me.Cmd_IntAlarm.UseVisualStyleBackColor = True
        '
        'Txt_EdgeNodeID
        '
        Me.Txt_EdgeNodeID.Location = New System.Drawing.Point(166, 32)
        Me.Txt_EdgeNodeID.MaxLength = 4
        Me.Txt_EdgeNodeID.Name = "Txt_EdgeNodeID"
        Me.Txt_EdgeNodeID.Size = New System.Drawing.Size(44, 20)
        Me.Txt_EdgeNodeID.TabIndex = 12
        Me.Txt_EdgeNodeID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_IntAlarmRiseFall
        '
        Me.Txt_IntAlarmRiseFall.Location = New System.Drawing.Point(14, 32)
        Me.Txt_IntAlarmRiseFall.Name = "Txt_IntAlarmRiseFall"
        Me.Txt_IntAlarmRiseFall.ReadOnly = True
        Me.Txt_IntAlarmRiseFall.Size = New System.Drawing.Size(111, 20)
        Me.Txt_IntAlarmRiseFall.TabIndex = 11
        Me.Txt_IntAlarmRiseFall.Text = "Rising"
        Me.Txt_IntAlarmRiseFall.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tab_PulseCnt
        '
        Me.Tab_PulseCnt.Controls.Add(Me.Cmd_PulseStop)
        Me.Tab_PulseCnt.Controls.Add(Me.Frame12)
        Me.Tab_PulseCnt.Controls.Add(Me.GroupBox9)
        Me.Tab_PulseCnt.Location = New System.Drawing.Point(4, 22)
        Me.Tab_PulseCnt.Name = "Tab_PulseCnt"
        Me.Tab_PulseCnt.Size = New System.Drawing.Size(382, 141)
        Me.Tab_PulseCnt.TabIndex = 6
        Me.Tab_PulseCnt.Text = "PulseCnt"
        Me.Tab_PulseCnt.UseVisualStyleBackColor = True
        '
        'Cmd_PulseStop
        '
        Me.Cmd_PulseStop.Location = New System.Drawing.Point(283, 79)
        Me.Cmd_PulseStop.Name = "Cmd_PulseStop"
        Me.Cmd_PulseStop.Size = New System.Drawing.Size(82, 26)
        Me.Cmd_PulseStop.TabIndex = 12
        Me.Cmd_PulseStop.Text = "Stop All"
        Me.Cmd_PulseStop.UseVisualStyleBackColor = True
        '
        'Frame12
        '
        Me.Frame12.Controls.Add(Me.Txt_PulseNodeId)
        Me.Frame12.Location = New System.Drawing.Point(283, 6)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Size = New System.Drawing.Size(82, 45)
        Me.Frame12.TabIndex = 11
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "Node ID"
        '
        'Txt_PulseNodeId
        '
        Me.Txt_PulseNodeId.Location = New System.Drawing.Point(17, 16)
        Me.Txt_PulseNodeId.MaxLength = 4
        Me.Txt_PulseNodeId.Name = "Txt_PulseNodeId"
        Me.Txt_PulseNodeId.Size = New System.Drawing.Size(45, 20)
        Me.Txt_PulseNodeId.TabIndex = 0
        Me.Txt_PulseNodeId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Txt_PulseCreg)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.Txt_PulseMode)
        Me.GroupBox9.Controls.Add(Me.Txt_PulseRiseFall)
        Me.GroupBox9.Controls.Add(Me.Txt_IOSetCounter)
        Me.GroupBox9.Controls.Add(Me.Txt_IOSetCompare)
        Me.GroupBox9.Controls.Add(Me.Label45)
        Me.GroupBox9.Controls.Add(Me.Label46)
        Me.GroupBox9.Controls.Add(Me.Txt_IOReadCompare)
        Me.GroupBox9.Controls.Add(Me.Txt_IOReadCounter)
        Me.GroupBox9.Controls.Add(Me.Cmd_StartPulseCnt)
        Me.GroupBox9.Controls.Add(Me.Cmd_PulseRead)
        Me.GroupBox9.Controls.Add(Me.Label49)
        Me.GroupBox9.Controls.Add(Me.Label50)
        Me.GroupBox9.Controls.Add(Me.Label15)
        Me.GroupBox9.Controls.Add(Me.Label41)
        Me.GroupBox9.Location = New System.Drawing.Point(23, 6)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(254, 123)
        Me.GroupBox9.TabIndex = 7
        Me.GroupBox9.TabStop = False
        '
        'Txt_PulseCreg
        '
        Me.Txt_PulseCreg.Location = New System.Drawing.Point(16, 94)
        Me.Txt_PulseCreg.MaxLength = 6
        Me.Txt_PulseCreg.Name = "Txt_PulseCreg"
        Me.Txt_PulseCreg.Size = New System.Drawing.Size(49, 20)
        Me.Txt_PulseCreg.TabIndex = 12
        Me.Txt_PulseCreg.Text = "000000"
        Me.Txt_PulseCreg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(91, 47)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(84, 13)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Edge Detection:"
        '
        'Txt_PulseMode
        '
        Me.Txt_PulseMode.Location = New System.Drawing.Point(81, 25)
        Me.Txt_PulseMode.Name = "Txt_PulseMode"
        Me.Txt_PulseMode.ReadOnly = True
        Me.Txt_PulseMode.Size = New System.Drawing.Size(103, 20)
        Me.Txt_PulseMode.TabIndex = 9
        Me.Txt_PulseMode.Text = "Count Reset"
        Me.Txt_PulseMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_PulseRiseFall
        '
        Me.Txt_PulseRiseFall.Location = New System.Drawing.Point(81, 63)
        Me.Txt_PulseRiseFall.Name = "Txt_PulseRiseFall"
        Me.Txt_PulseRiseFall.ReadOnly = True
        Me.Txt_PulseRiseFall.Size = New System.Drawing.Size(103, 20)
        Me.Txt_PulseRiseFall.TabIndex = 6
        Me.Txt_PulseRiseFall.Text = "Rising"
        Me.Txt_PulseRiseFall.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_IOSetCounter
        '
        Me.Txt_IOSetCounter.Location = New System.Drawing.Point(16, 58)
        Me.Txt_IOSetCounter.MaxLength = 6
        Me.Txt_IOSetCounter.Name = "Txt_IOSetCounter"
        Me.Txt_IOSetCounter.Size = New System.Drawing.Size(49, 20)
        Me.Txt_IOSetCounter.TabIndex = 8
        Me.Txt_IOSetCounter.Text = "000000"
        Me.Txt_IOSetCounter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Txt_IOSetCompare
        '
        Me.Txt_IOSetCompare.Location = New System.Drawing.Point(16, 19)
        Me.Txt_IOSetCompare.MaxLength = 6
        Me.Txt_IOSetCompare.Name = "Txt_IOSetCompare"
        Me.Txt_IOSetCompare.Size = New System.Drawing.Size(49, 20)
        Me.Txt_IOSetCompare.TabIndex = 7
        Me.Txt_IOSetCompare.Text = "0A0000"
        Me.Txt_IOSetCompare.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(19, 42)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(38, 13)
        Me.Label45.TabIndex = 6
        Me.Label45.Text = "Count:"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(13, 6)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(52, 13)
        Me.Label46.TabIndex = 5
        Me.Label46.Text = "Compare:"
        '
        'Txt_IOReadCompare
        '
        Me.Txt_IOReadCompare.Location = New System.Drawing.Point(193, 27)
        Me.Txt_IOReadCompare.Name = "Txt_IOReadCompare"
        Me.Txt_IOReadCompare.ReadOnly = True
        Me.Txt_IOReadCompare.Size = New System.Drawing.Size(46, 20)
        Me.Txt_IOReadCompare.TabIndex = 2
        '
        'Txt_IOReadCounter
        '
        Me.Txt_IOReadCounter.Location = New System.Drawing.Point(193, 64)
        Me.Txt_IOReadCounter.Name = "Txt_IOReadCounter"
        Me.Txt_IOReadCounter.ReadOnly = True
        Me.Txt_IOReadCounter.Size = New System.Drawing.Size(46, 20)
        Me.Txt_IOReadCounter.TabIndex = 1
        '
        'Cmd_StartPulseCnt
        '
        Me.Cmd_StartPulseCnt.Location = New System.Drawing.Point(81, 90)
        Me.Cmd_StartPulseCnt.Name = "Cmd_StartPulseCnt"
        Me.Cmd_StartPulseCnt.Size = New System.Drawing.Size(103, 25)
        Me.Cmd_StartPulseCnt.TabIndex = 4
        Me.Cmd_StartPulseCnt.Text = "Start Pulse Cnt"
        Me.Cmd_StartPulseCnt.UseVisualStyleBackColor = True
        '
        'Cmd_PulseRead
        '
        Me.Cmd_PulseRead.Location = New System.Drawing.Point(193, 90)
        Me.Cmd_PulseRead.Name = "Cmd_PulseRead"
        Me.Cmd_PulseRead.Size = New System.Drawing.Size(46, 26)
        Me.Cmd_PulseRead.TabIndex = 0
        Me.Cmd_PulseRead.Text = "Read"
        Me.Cmd_PulseRead.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(193, 11)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(52, 13)
        Me.Label49.TabIndex = 4
        Me.Label49.Text = "Compare:"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(195, 50)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(38, 13)
        Me.Label50.TabIndex = 3
        Me.Label50.Text = "Count:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(95, 11)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(66, 13)
        Me.Label15.TabIndex = 10
        Me.Label15.Text = "Pulse Mode:"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(19, 80)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(40, 13)
        Me.Label41.TabIndex = 13
        Me.Label41.Text = "CREG:"
        '
        'DM2200MasterFrm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(391, 529)
        Me.Controls.Add(Me.Notification)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Tab_Manual)
        Me.Controls.Add(Me.Tab_Auto)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DM2200MasterFrm"
        Me.Text = "Master Node"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Tab_Manual.ResumeLayout(False)
        Me.Tab_Instructions.ResumeLayout(False)
        Me.Tab_Instructions.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.Tab_Response.ResumeLayout(False)
        Me.Tab_Response.PerformLayout()
        Me.Tab_Output.ResumeLayout(False)
        Me.Tab_Output.PerformLayout()
        Me.Tab_Diag.ResumeLayout(False)
        Me.Tab_Diag.PerformLayout()
        Me.Tab_Data.ResumeLayout(False)
        Me.Tab_Data.PerformLayout()
        Me.Notification.ResumeLayout(False)
        Me.Notification.PerformLayout()
        Me.Tab_BindNode.ResumeLayout(False)
        Me.Tab_BindNode.PerformLayout()
        Me.Tab_ConfgHost.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Tab_Auto.ResumeLayout(False)
        Me.Tab_Modes.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.Tab_GeneralIO.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.Tab_EdgeDet.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.Tab_PulseCnt.ResumeLayout(False)
        Me.Frame12.ResumeLayout(False)
        Me.Frame12.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class

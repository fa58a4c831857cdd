' Handles serial-port setup, network discovery, host configuration and manual instruction building
' for a base station. Opening the port starts node initialization. It can be followed by a network
' scan that fills the target node list. Each step runs asynchronously and reports through
' MacroCallback delegates, which hand UI updates back with BeginInvoke when they arrive off the UI
' thread. Each instruction control writes one field of the shared Inst object and refreshes its
' ASCII preview, while the Opcode and NodeId flags together gate the Send and Poll buttons. The
' captions of Cmd_Port and Cmd_poll double as state, so handlers read them to tell whether the
' port is open or polling is active.
Imports NetworkNodes.BaseStation
Imports ProtocolPackets
Imports System.IO.Ports

Partial Public Class DM2200MasterFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the form's mode flags and message counter to their start state and sets the pulse and
    ''' sleep defaults. It then fills the op code list; the other instruction lists stay empty until
    ''' a port is opened or an op code is chosen.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cmd_Port.Text = "Open"
        BaseStation.AsciiorBinaryComm = 0
        SendToAllNodes = False
        Opcode = False
        NodeId = False
        Startup = False
        ConfgHost = False
        BindDataNode = False
        LookingtoBindNode = False
        UpdateESNTable = False
        MsgStCounts = 0
        Txt_PulseMode.Text = "Counter Reset"
        Edge = RisingFalling.RisingEdge
        FieldNodeSleepLevel = DutyCycleSleepLevels.NoSleep

        ' The items are the Op_Codes values themselves, so the selection handler can turn
        ' SelectedItem straight into a byte with CByte.
        Combo_InstOpCode.Items.Add(Op_Codes.CMD_SET)
        Combo_InstOpCode.Items.Add(Op_Codes.CMD_GET)
        Combo_InstOpCode.Items.Add(Op_Codes.Calibration)
        Combo_InstOpCode.Items.Add(Op_Codes.Manufacturing)
        Combo_InstOpCode.Items.Add(Op_Codes.Maintenance)
        Combo_InstOpCode.Items.Add(Op_Codes.TimeSync)
        Combo_InstOpCode.Items.Add(Op_Codes.CMD_RESET)
        Combo_InstOpCode.Items.Add(Op_Codes.CMD_IO)
        Combo_InstOpCode.Items.Add(Op_Codes.DataLogger)
        Combo_InstOpCode.Items.Add(Op_Codes.OTAP)
        Combo_InstOpCode.Items.Add(Op_Codes.Security)

    End Sub

    ''' <summary>
    ''' Closing the form shuts the serial link only if BaseStation reports it open, so closing
    ''' without ever opening a port does nothing here.
    ''' </summary>
    Private Sub Form1_UnLoad(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If BaseStation.CommIsOpen Then BaseStation.CloseComm()
    End Sub

    ''' <summary>
    ''' Every resize snaps the window back to 400 by 565, so the user cannot change its size.
    ''' </summary>
    Private Sub Frame_Lock(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Height = 565
        Me.Width = 400

    End Sub

    ''' <summary>
    ''' The caption names the mode a click switches to. While it reads "Auto Cmd", a click shows the
    ''' auto tab, hides the manual one and flips the caption to "Manual Cmd"; the next click
    ''' reverses this.
    ''' </summary>
    Private Sub Txt_AutoManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_AutoManual.Click


        If Txt_AutoManual.Text = "Auto Cmd" Then
            Tab_Auto.Visible = True
            Tab_Manual.Visible = False
            Txt_AutoManual.Text = "Manual Cmd"
        Else
            Tab_Manual.Visible = True
            Tab_Auto.Visible = False
            Txt_AutoManual.Text = "Auto Cmd"

        End If

    End Sub

    ''' <summary>
    ''' The Cmd_Port caption is the port-state flag read by ConfigureMaster, Cmd_Send_Click and
    ''' Cmd_poll_Click, where "Close" means the link is open. ConfgHost is cleared on both open and
    ''' close.
    ''' </summary>
    Private Sub Cmd_Port_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Port.Click
        ConfgHost = False
        If Cmd_Port.Text = "Open" Then 'Open port
            'Determine the Communication port
            Try
                ' The port number comes from the text box through CInt, so non-numeric text
                ' throws, the catch shows its message and the caption stays "Open". The link runs
                ' at 19200 baud, 8 data bits, no parity and one stop bit.
                BaseStation.OpenComm(CInt(Txt_PortNumber.Text), 19200, 8, Parity.None, StopBits.One)
                Cmd_Port.Text = "Close"
                Txt_PortNumber.ReadOnly = True
                Combo_InstNodeId.Items.Clear()
                ' The trailing space makes this entry four characters long, the length
                ' Combo_InstNodeId_TextChanged requires before it trims the text and recognizes
                ' "ALL".
                Combo_InstNodeId.Items.Add("All ")
                ' The label stays visible until FinishInitializeNode hides it when the
                ' initialization macro reports back.
                UpdateWarningaArea("Initializing node", True)
                InitializeNode()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            ' Polling is stopped before the link is closed, so no poll cycle keeps running against
            ' a closed port. The node list is then emptied, since its entries came from the scan
            ' over this link.
            BaseStation.StopPolling()
            BaseStation.CloseComm()
            Combo_InstNodeId.Items.Clear()
            Cmd_Port.Text = "Open"
            Txt_PortNumber.ReadOnly = False
        End If

    End Sub

    ''' <summary>
    ''' Shows BaseStation's current node ID and ESN in the form's info boxes.
    ''' </summary>
    Private Sub UpdateFrmNodeInformation()

        Txt_CurrentNodeId.Text = BaseStation.NodeId
        Txt_CurrentESN.Text = BaseStation.ESN

    End Sub


    Private Sub Cmd_NotifyClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_NotifyClear.Click
        Txt_Notify.Clear()
    End Sub

    ''' <summary>
    ''' Logging can be turned on only when BaseStation.Log reports a log file available; turning it
    ''' off needs no check. The caption shows which action the next click takes.
    ''' </summary>
    Private Sub Cmd_MsgLogOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_MsgLogOn.Click
        If Cmd_MsgLogOn.Text = "Log Messages" Then
            If BaseStation.Log.LogFileAvaliable Then
                Cmd_MsgLogOn.Text = "End Logging"
                BaseStation.LogMessages = True
            Else
                MessageBox.Show("No Log File Open. Go to Log File and Open a File")
            End If
        Else
            Cmd_MsgLogOn.Text = "Log Messages"
            BaseStation.LogMessages = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the parameter list for the chosen op code. CMD_SET and CMD_GET get overlapping
    ''' Parameters_Attributes lists, with GET lacking items such as OutputConfiguration and Events.
    ''' CMD_IO gets IO_SubCommands values, and every other op code gets only NONE.
    ''' </summary>
    Private Sub AddParametersAttributes(ByVal TheOpcode As Op_Codes)
        Combo_InstParaAttr.Items.Clear()
        Select Case TheOpcode
            Case Op_Codes.CMD_SET
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.InputConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.OutputConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.DataLoggerConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.CommunicationConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.HostRadioConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.RemoteRadioConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.UnitsConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.InputValueConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.AlarmConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.OutputValueConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.UserConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.Snapshot)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.PAR_LH)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.TypeIdConfig)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.NodeInfo)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.NumberOfEventSamples)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.AlarmController)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.EventConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.PrivilegeLevelConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.NumberOfEvents)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.Events)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.MsgPriorityLevelConfig)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.MsgDefaultTime)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.FixedPointDateTime)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.EnableRadioTimeSync)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.MsgExpirationTime)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.Transport)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.ChannelNumber)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.NetworkTimeout)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.PAR_RETRY)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.EepromIntervalConfig)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.DownsampleConfig)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.BatteryConfig)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.SensorConfig)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.PAR_RFPWR)
            Case Op_Codes.CMD_GET
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.InputConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.CommunicationConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.HostRadioConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.RemoteRadioConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.UnitsConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.InputValueConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.AlarmConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.OutputValueConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.UserConfiguration)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.Snapshot)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.PAR_LH)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.TypeIdConfig)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.NodeInfo)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.NumberOfEvents)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.MsgDefaultTime)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.FixedPointDateTime)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.EnableRadioTimeSync)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.ChannelNumber)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.NetworkTimeout)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.PAR_RETRY)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.EepromIntervalConfig)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.DownsampleConfig)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.BatteryConfig)
                Combo_InstParaAttr.Items.Add(Parameters_Attributes.PAR_RFPWR)

            Case Op_Codes.CMD_IO
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Input_Max_Value)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Input_Min_Value)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Digital_Filter)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Input_Sample_Interval)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Input_Computation_Samples)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Input_Counter_Value)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Digital_Output_Control)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Analog_Output_Control)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Alarm_Mode)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Compute_Enable)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Input_Parameters)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Pulse_Mode)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.BackLight_On)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Sensor_Info)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Request_Data)
                Combo_InstParaAttr.Items.Add(IO_SubCommands.Input_Status)

            ' Each branch adds at least one item, so the SelectedIndex assignment below always has
            ' an item 0 to select.
            Case Else

                Combo_InstParaAttr.Items.Add(Parameters_Attributes.NONE)


        End Select
        ' Selecting item 0 raises Combo_InstParaAttr_SelectedIndexChanged, which writes that item
        ' into Inst.PayloadCmd, so the payload command is refreshed to match the new list.
        Combo_InstParaAttr.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Raised by BaseStation.InvalidMessage and also called directly. New text is prepended, so the
    ''' newest message sits at the top.
    ''' </summary>
    Private Sub UpdateControls(ByVal str As String) Handles BaseStation.InvalidMessage
        ' Once the log passes 30000 characters it is cut to its first 15000, which keeps the
        ' newest half and drops the oldest. For example, a 30010-character log becomes 15000
        ' characters before the new line is added.
        If Txt_Notify.Text.Length > 30000 Then
            Txt_Notify.Text = Txt_Notify.Text.Substring(0, 15000)
        End If
        If Txt_Notify.Text = "" Then
            Txt_Notify.Text = str
        Else
            Txt_Notify.Text = str & vbCrLf & Txt_Notify.Text
        End If

    End Sub
    ''' <summary>
    ''' Shows the wait cursor while ConfigureMaster's macro runs, and UnLockCursor restores the
    ''' default.
    ''' </summary>
    Private Sub LockCursor()
        Cursor = Cursors.WaitCursor
    End Sub
    Private Sub UnLockCursor()
        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Target of WarningAreaCallback, so background callbacks can marshal label updates through
    ''' BeginInvoke. An empty string with visible False clears and hides the status label.
    ''' </summary>
    Private Sub UpdateWarningaArea(ByVal str As String, ByVal visible As Boolean)
        Lbl_Scanning.Text = str
        Lbl_Scanning.Visible = visible
    End Sub


    ' Convert string into Little Endian format (bytes reversed)
    Private Function BigEndian_LittleEndian(ByVal str As String) As String
        Dim Index As Byte
        Dim result As String

        ' Odd-length input gets a leading zero so it splits into whole bytes. For example, "1A2B3"
        ' becomes "01A2B3", and taking pairs from the end gives "B3", "A2", "01", so the result is
        ' "B3A201".
        If (str.Length Mod 2) = 1 Then
            str = "0" & str
        End If
        result = ""
        For Index = 1 To str.Length / 2
            result &= str.Substring(str.Length - Index * 2, 2)
        Next Index
        Return result
    End Function


    ''' <summary>
    ''' Starts BaseStation's initialization macro. The result arrives later through
    ''' FinishInitializeNode, possibly on another thread.
    ''' </summary>
    Private Sub InitializeNode()
        Dim f As NetworkNodes.DataLinkNode.MacroCallback = New NetworkNodes.DataLinkNode.MacroCallback(AddressOf FinishInitializeNode)

        BaseStation.InitializeNode(f)
    End Sub
    Private Sub FinishInitializeNode(ByVal MacroDesc As String, ByVal Is_Successful As Boolean)
        ' The callback may run off the UI thread, so the label is hidden through BeginInvoke,
        ' which queues the call and returns at once.
        If Me.InvokeRequired Then
            Dim d As New WarningAreaCallback(AddressOf UpdateWarningaArea)
            Me.BeginInvoke(d, New Object() {"", False})
        Else
            UpdateWarningaArea("", False)
        End If
        ' After a successful initialization, a network scan follows only when the startup scan box
        ' is checked. Otherwise the node list holds only "All " until ScanNetwork runs.
        If Not Is_Successful Then
            MessageBox.Show("Error initializing the node.")
        Else
            If Chk_StartupScan.Checked Then
                ScanNetwork()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Shows the scanning label and starts BaseStation.FindAllNodes. FinishedScanningHandle
    ''' receives the result and, on success, FinishedScanning fills the node list; any exception
    ''' thrown while starting the scan is shown in a message box.
    ''' </summary>
    Public Sub ScanNetwork()
        Try
            Dim observer As NetworkNodes.DataLinkNode.MacroCallback = New NetworkNodes.DataLinkNode.MacroCallback(AddressOf FinishedScanningHandle)
            If Me.InvokeRequired Then
                Dim d As New WarningAreaCallback(AddressOf UpdateWarningaArea)
                Me.BeginInvoke(d, New Object() {"Scanning Network", True})
            Else
                UpdateWarningaArea("Scanning Network", True)
            End If
            BaseStation.FindAllNodes(observer)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Public Sub FinishedScanningHandle(ByVal MacroDesc As String, ByVal Is_Successful As Boolean)
        ' On success, FinishedScanning is marshalled to the UI thread when the callback arrives
        ' from another thread. On failure, an error message is shown.
        If Is_Successful Then
            If Me.InvokeRequired Then
                Dim d As New NoArgumentCallback(AddressOf FinishedScanning)
                Me.BeginInvoke(d)
            Else
                FinishedScanning()

            End If

        Else
            MessageBox.Show("Error Scanning the network.")
        End If
    End Sub
    ''' <summary>
    ''' Appends each node ID from BaseStation.NetworkNodes after the existing "All " entry, then
    ''' hides the status label.
    ''' </summary>
    Public Sub FinishedScanning()

        Dim NodeId As String

        For Each NodeId In BaseStation.NetworkNodes
            Combo_InstNodeId.Items.Add(NodeId)
        Next

        If Me.InvokeRequired Then
            Dim d As New WarningAreaCallback(AddressOf UpdateWarningaArea)
            Me.BeginInvoke(d, New Object() {"Scanning Network", False})
        Else
            UpdateWarningaArea("", False)
        End If

    End Sub

    ''' <summary>
    ''' Runs only with the port open (caption "Close"). The key must be 0 to 3 and the mode 0 or 1.
    ''' Non-numeric text makes CDbl throw, and the catch shows the message.
    ''' </summary>
    Private Sub ConfigureMaster(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_ConfigureHost.Click
        Try
            If Cmd_Port.Text = "Close" Then
                If CDbl(Txt_Encryp_Key.Text) < 0 Or CDbl(Txt_Encryp_Key.Text) > 3 Or CDbl(Txt_Encryp_Mode.Text) < 0 Or CDbl(Txt_Encryp_Mode.Text) > 1 Then
                    MessageBox.Show("Error: Invalid encryption values.")
                Else
                    ' Clears the bind fields, logs the step and holds the wait cursor until
                    ' FinishedConfiguringMaster releases it.
                    Txt_BindESN.Text = ""
                    Txt_BindNodeId.Text = ""
                    UpdateControls("Configuring Node Node.")
                    LockCursor()
                    Dim f As NetworkNodes.DataLinkNode.MacroCallback = New NetworkNodes.DataLinkNode.MacroCallback(AddressOf FinishedConfiguringMaster)
                    ' The third argument joins the beacon frequency, warn and bad text boxes into
                    ' one string. The beacon frequency is also passed again on its own.
                    BaseStation.ConfigureMaster(Txt_HostNID.Text, Txt_HostNodeId.Text, Txt_HostBecanFreq.Text & Txt_HostWarn.Text & Txt_HostBad.Text, Txt_Encryp_Mode.Text, Txt_Encryp_Key.Text, Txt_HostBecanFreq.Text, f)
                End If
            Else
                MsgBox("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The cursor is restored whether or not configuration succeeded. The restore is marshalled to
    ''' the UI thread when the callback comes from another thread.
    ''' </summary>
    Public Sub FinishedConfiguringMaster(ByVal MacroDesc As String, ByVal Is_Successful As Boolean)
        If Not Is_Successful Then
            MessageBox.Show("Error configuring the master.")
        End If
        If Me.InvokeRequired Then
            Dim c As New NoArgumentCallback(AddressOf UnLockCursor)
            Me.BeginInvoke(c)
        Else

            UnLockCursor()
        End If
    End Sub

    ''' <summary>
    ''' Inst.OpCode is set before the preview and before the parameter list is rebuilt, because
    ''' rebuilding selects item 0 and that handler rebuilds the preview from Inst. Setting Opcode
    ''' True supplies one of the two flags CanSendInst needs.
    ''' </summary>
    Private Sub Combo_InstOpCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo_InstOpCode.SelectedIndexChanged
        Try
            ' Items hold Op_Codes values, so CByte gives the op code byte. A conversion error
            ' falls to the catch, which shows the full exception text.
            Inst.OpCode = CByte(Combo_InstOpCode.SelectedItem)
            ToolTip1.SetToolTip(Combo_InstOpCode, Inst.GetCodeDesc(Inst.OpCode))
            LoadInstCmdStr()
            Opcode = True
            AddParametersAttributes(Inst.OpCode)

            Cmd_Send.Enabled = CanSendInst()
            Cmd_poll.Enabled = CanSendInst()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Follows the same pattern for the second field: CByte of the selected Parameters_Attributes
    ''' or IO_SubCommands value becomes Inst.PayloadCmd.
    ''' </summary>
    Private Sub Combo_InstParaAttr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo_InstParaAttr.SelectedIndexChanged
        Try
            Inst.PayloadCmd = CByte(Combo_InstParaAttr.SelectedItem)
            ToolTip1.SetToolTip(Combo_InstParaAttr, Inst.GetCodeDesc(Inst.PayloadCmd))
            LoadInstCmdStr()
            Cmd_Send.Enabled = CanSendInst()
            Cmd_poll.Enabled = CanSendInst()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Combo_InstNodeId_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo_InstNodeId.TextChanged
        Try
            ' Only four-character entries are accepted as a target. Shorter or longer text
            ' disables Send, and Poll until a new ID is entered (Stop stays while polling), and
            ' leaves Inst.ToNode unchanged.
            If Combo_InstNodeId.Text.Length <> 4 Then
                Cmd_Send.Enabled = False
                If Cmd_poll.Text = "Poll" Then
                    NodeId = False
                    Cmd_poll.Enabled = False
                End If

            Else

                ' With four characters, "All " (which trims and upper-cases to "ALL") makes the
                ' instruction a broadcast with an empty ToNode. Any other four-character text
                ' becomes the target exactly as typed.
                SendToAllNodes = False

                If Combo_InstNodeId.Text.ToUpper.Trim = "ALL" Then
                    SendToAllNodes = True
                    Inst.ToNode = ""
                Else
                    Inst.ToNode = Combo_InstNodeId.Text
                End If
                LoadInstCmdStr()
                NodeId = True
                Cmd_Send.Enabled = CanSendInst()
                Cmd_poll.Enabled = CanSendInst()
            End If
        Catch ex As Exception

            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One-character text gets a leading zero, so "5" becomes "05". Hex output written back by
    ''' Cmd_Send_Click, such as "A", is padded the same way to "0A".
    ''' </summary>
    Private Sub Txt_InstOpRef_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_InstOpRef.TextChanged
        Try
            If Txt_InstOpRef.Text.Length < 2 Then
                Inst.OpRef = "0" & Txt_InstOpRef.Text
            Else
                Inst.OpRef = Txt_InstOpRef.Text
            End If
            LoadInstCmdStr()
            Cmd_Send.Enabled = CanSendInst()
            Cmd_poll.Enabled = CanSendInst()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checking the box sets the op ref to 80, and unchecking sets it to 0. Each write goes through
    ''' Txt_InstOpRef_TextChanged into Inst.OpRef, which pads the 0 to "00".
    ''' </summary>
    Private Sub Chk_InstOpRefSetMSB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chk_InstOpRefSetMSB.CheckedChanged
        If Chk_InstOpRefSetMSB.Checked Then
            Txt_InstOpRef.Text = 80
        Else
            Txt_InstOpRef.Text = 0
        End If
    End Sub

    Private Sub Txt_InstPayload_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_InstPayload.TextChanged
        Try
            Inst.Payload = Txt_InstPayload.Text
            LoadInstCmdStr()
            Cmd_Send.Enabled = CanSendInst()
            Cmd_poll.Enabled = CanSendInst()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both flags must be set: Opcode after an op code is picked, and NodeId after a four-character
    ''' target is entered. For example, picking an op code before any target leaves Send and Poll
    ''' disabled.
    ''' </summary>
    Private Function CanSendInst() As Boolean
        CanSendInst = Opcode And NodeId
    End Function

    ''' <summary>
    ''' Every field handler calls this, so the preview box tracks Inst's current ASCII form.
    ''' </summary>
    Private Sub LoadInstCmdStr()
        Txt_InstCmdString.Text = Inst.GetASCIIStr
    End Sub

    ''' <summary>
    ''' The caption check requires an open port, and Cmd_Clear_Resp runs before anything is sent. A
    ''' broadcast hands Inst to StartPolling as a SendtoAll cycle with 2000 as the interval. A
    ''' single target gets one ASCII message, after which the op ref advances.
    ''' </summary>
    Private Sub Cmd_Send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Send.Click
        If Cmd_Port.Text = "Open" Then
            MessageBox.Show("Port not open.")
        Else
            Cmd_Clear_Resp(Me, e)
            Try
                If SendToAllNodes Then
                    Dim f As NetworkNodes.DataLinkNode.MacroCallback = New NetworkNodes.DataLinkNode.MacroCallback(AddressOf PollingCyclingCallback)
                    UpdateWarningaArea("Polling", True)
                    BaseStation.StartPolling(PollingTypes.SendtoAll, Inst, "all", 2000, f)


                Else

                    BaseStation.SendMessage(Inst.GetASCIIStr)

                    ' The op ref text is parsed as hex and stepped by one, so the next send
                    ' carries a new reference. With the MSB box checked, FF wraps to 80;
                    ' unchecked, 7F wraps to 0. For example, "7F" unchecked becomes "0", which
                    ' TextChanged pads to "00", and "1A" becomes "1B".
                    Dim tempOpRes As Short

                    tempOpRes = CInt("&H" & Txt_InstOpRef.Text)
                    If Chk_InstOpRefSetMSB.Checked Then
                        If tempOpRes = 255 Then
                            Txt_InstOpRef.Text = "80"
                        Else
                            tempOpRes = tempOpRes + 1
                            Txt_InstOpRef.Text = Hex(tempOpRes)
                        End If
                    Else
                        If tempOpRes = 127 Then
                            Txt_InstOpRef.Text = 0
                        Else
                            tempOpRes = tempOpRes + 1
                            Txt_InstOpRef.Text = Hex(tempOpRes)
                        End If
                    End If

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Cmd_poll's caption is the polling-state flag: "Poll" starts a cycle and "Stop" ends it.
    ''' </summary>
    Private Sub Cmd_poll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_poll.Click
        Try
            If Cmd_Port.Text = "Close" Then
                ' The interval must pass IsNumeric before CInt converts it; Stop needs none.
                If IsNumeric(Txt_PollingInterval.Text) OrElse Cmd_poll.Text = "Stop" Then
                    If Cmd_poll.Text = "Poll" Then
                        ' Inst is reloaded from the controls right before polling, so the polled
                        ' instruction matches what is on screen. Here the op ref text is copied
                        ' without the one-digit padding that TextChanged adds.
                        Inst.OpCode = CByte(Combo_InstOpCode.SelectedItem)
                        Inst.OpRef = Txt_InstOpRef.Text
                        Inst.PayloadCmd = CByte(Combo_InstParaAttr.SelectedItem)
                        Inst.Payload = Txt_InstPayload.Text
                        Dim f As NetworkNodes.DataLinkNode.MacroCallback = New NetworkNodes.DataLinkNode.MacroCallback(AddressOf PollingCyclingCallback)

                        ' A broadcast target polls all units. Otherwise the combo text names the
                        ' single node. In both cases the interval text, already checked by
                        ' IsNumeric, is converted with CInt.
                        If SendToAllNodes Then

                            UpdateWarningaArea("Polling", True)
                            BaseStation.StartPolling(PollingTypes.PollAllUnits, Inst, "all", CInt(Txt_PollingInterval.Text), f)
                        Else
                            UpdateWarningaArea("Polling", True)
                            BaseStation.StartPolling(PollingTypes.PollSingleUnit, Inst, Combo_InstNodeId.Text, CInt(Txt_PollingInterval.Text), f)
                        End If
                        Cmd_poll.Text = "Stop"
                    Else
                        ' Stopping flips the caption back before StopPolling is called.
                        Cmd_poll.Text = "Poll"
                        BaseStation.StopPolling()
                    End If
                Else
                    MessageBox.Show("Error: Invalid polling interval.")
                End If
            Else
                MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Completion callback for polling and broadcasts. It hides the status label on the UI thread
    ''' and does not use the text or pass flag.
    ''' </summary>
    Private Sub PollingCyclingCallback(ByVal str As String, ByVal pass As Boolean)
        If Me.InvokeRequired Then
            Dim d As New WarningAreaCallback(AddressOf UpdateWarningaArea)
            Me.BeginInvoke(d, New Object() {"", False})
        Else
            UpdateWarningaArea("", False)
        End If

    End Sub

    ''' <summary>
    ''' Raised by BaseStation.NewInstruction, possibly off the UI thread. BeginInvoke queues
    ''' NewInstruction with the string and tick count, while on the UI thread the call runs at once.
    ''' </summary>
    Private Sub InstructionHandle(ByRef Str As String, ByVal ClockTicks As Long) Handles BaseStation.NewInstruction


        If Me.InvokeRequired Then
            Dim d As New Callback(AddressOf NewInstruction)
            Me.BeginInvoke(d, New Object() {Str, ClockTicks})
        Else
            Me.NewInstruction(Str, ClockTicks)
        End If


    End Sub

End Class

' Drives a field node's pulse counter, edge-detect alarm, base-station and field-node sleep cycles
' and the command/data mode switch from form controls. Raw commands are built by setting OpCode,
' OpRef, Payload, PayloadCmd and ToNode on the shared AutoInst object and sending its GetASCIIStr
' through BaseStation.SendMessage, so each send must set every field it relies on. Multi-step
' exchanges are chained by reply: a click sends the first command, and the methods ending in Cont
' send the next one as each Response arrives, with ConfigurePulseCounting and IORefresh marking
' that a chain is running. Sleep and edge-detect work goes through BaseStation macros that report
' back through a MacroCallback, and several clickable labels cycle their text to pick the values
' those sends use. Every action first checks that Cmd_Port reads "Close", which the code treats as
' the port being open, and Option Strict Off lets OpRef take both "80" and 80 and lets Byte and
' enum values convert implicitly.
Option Strict Off
Option Explicit On

Imports NetworkNodes
Imports NetworkNodes.BaseStation
Imports NetworkNodes.DataLinkNode
Imports System.IO.StringReader
Imports System.IO.StringWriter
Partial Public Class DM2200MasterFrm
    Inherits System.Windows.Forms.Form

#Region "Configure Master, Sleep Modes, Data Mode"

    ''' <summary>
    ''' Sends IO_STOP to the node in Txt_PulseNodeId with its own fixed payload as a single send,
    ''' with no reply step. The only check on the node ID is that it is not empty.
    ''' </summary>
    Private Sub Cmd_PulseStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_PulseStop.Click
        Try
            If Cmd_Port.Text = "Close" Then

                If Txt_PulseNodeId.Text <> "" Then
                    AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_IO
                    AutoInst.OpRef = 80
                    AutoInst.Payload = "010101"
                    AutoInst.PayloadCmd = ProtocolPackets.IO_SubCommands.IO_STOP
                    AutoInst.ToNode = Txt_PulseNodeId.Text
                    BaseStation.SendMessage(AutoInst.GetASCIIStr)

                Else : MessageBox.Show("Invalid Node ID.")
                End If
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on Click, despite its name. Each click moves the label from Incr to Decr to Reset and
    ''' back to Incr, and any other text is left unchanged. ConfigPulseCountingCont reads this text
    ''' to choose the IO_FLAGS_SET payload.
    ''' </summary>
    Private Sub Txt_PulseMode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_PulseMode.Click

        Select Case Txt_PulseMode.Text
            Case "Counter Incr"
                Txt_PulseMode.Text = "Counter Decr"
            Case "Counter Decr"
                Txt_PulseMode.Text = "Counter Reset"
            Case "Counter Reset"
                Txt_PulseMode.Text = "Counter Incr"
        End Select
    End Sub

    ''' <summary>
    ''' Handles replies to the read chain that RefreashPulseCounting starts. A compare reply fills
    ''' Txt_IOReadCompare and asks for the counter. The counter reply then fills Txt_IOReadCounter
    ''' and clears IORefresh, which ends the chain.
    ''' </summary>
    Private Sub RefreashPulseCountingCont(ByVal R As ProtocolPackets.Response)
        Try
            If Cmd_Port.Text = "Close" Then
                Dim NewCmd As Byte
                ' Reply codes above 16 are folded back by 16 so that a reply matches the
                ' sub-command that was sent. For example, 20 becomes 4, while 16 and anything
                ' below it pass through unchanged. Option Strict Off lets the result narrow into
                ' the Byte implicitly.
                If R.PayloadCmd > 16 Then
                    NewCmd = R.PayloadCmd - 16
                Else
                    NewCmd = R.PayloadCmd
                End If

                ' Replies to any other sub-command match no case and are ignored, so IORefresh
                ' stays set.
                Select Case NewCmd
                    Case ProtocolPackets.IO_SubCommands.IO_CMP_GET ' Read Counter Compare
                        Try
                            Txt_IOReadCompare.Text = R.Payload
                            AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_IO
                            AutoInst.OpRef = 80
                            AutoInst.Payload = "000000"
                            ' This is the second step of the read, and ToNode is read from the
                            ' text box again, so the box must still hold the same node.
                            AutoInst.PayloadCmd = ProtocolPackets.IO_SubCommands.IO_CNT_GET
                            AutoInst.ToNode = Txt_PulseNodeId.Text
                            BaseStation.SendMessage(AutoInst.GetASCIIStr)
                        Catch ex As Exception
                            MessageBox.Show(ex.ToString)
                        End Try

                    Case ProtocolPackets.IO_SubCommands.IO_CNT_GET ' Read Counter
                        Txt_IOReadCounter.Text = R.Payload
                        IORefresh = False

                End Select
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Starts the configure chain. Only the compare value goes out now, with IO_CMP_START, and
    ''' ConfigPulseCountingCont sends the remaining steps as replies come in. Both the compare and
    ''' counter texts must be exactly six characters, even though the counter text is sent only
    ''' after the compare reply arrives.
    ''' </summary>
    Private Sub Cmd_StartPulseCnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_StartPulseCnt.Click

        Try
            If Cmd_Port.Text = "Close" Then
                If Txt_PulseNodeId.Text <> "" Then
                    If (Txt_IOSetCompare.Text.Length = 6) And (Txt_IOSetCounter.Text.Length = 6) Then
                        Try
                            ' Set before the send so that the chain is already marked as running
                            ' when the first reply can arrive. ConfigPulseCountingCont clears it
                            ' when the chain ends or a step is refused.
                            ConfigurePulseCounting = True
                            AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_IO
                            ' OpRef gets the string "80" here but the number 80 in the other pulse
                            ' and edge sends, and Option Strict Off accepts both.
                            AutoInst.OpRef = "80"
                            AutoInst.Payload = Txt_IOSetCompare.Text
                            AutoInst.PayloadCmd = ProtocolPackets.IO_SubCommands.IO_CMP_START
                            AutoInst.ToNode = Txt_PulseNodeId.Text
                            BaseStation.SendMessage(AutoInst.GetASCIIStr)
                        Catch ex As Exception
                            MessageBox.Show(ex.ToString)
                        End Try
                    Else : MessageBox.Show("Invalid Compare or Counter Value.")
                    End If
                Else : MessageBox.Show("Invalid Node ID.")
                End If
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Advances the configure chain by one step per reply. The IO_CMP_START reply sends the counter
    ''' start for the chosen edge. That reply sends IO_FLAGS_SET with the counting mode, its reply
    ''' sends IO_CREG_SET with Txt_PulseCreg, and any other reply ends the chain. An RC_ERES return
    ''' code at any step stops the chain with a message. R.PayloadCmd is matched as received,
    ''' without the minus-16 fold that RefreashPulseCountingCont uses.
    ''' </summary>
    Private Sub ConfigPulseCountingCont(ByVal R As ProtocolPackets.Response)
        Try
            If Cmd_Port.Text = "Close" Then

                Select Case R.PayloadCmd
                    Case ProtocolPackets.IO_SubCommands.IO_CMP_START
                        If R.returnCode = ProtocolPackets.return_Codes.RC_ERES Then
                            MessageBox.Show("The field node already has the comparator active.")
                            ConfigurePulseCounting = False
                        Else
                            Try
                                AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_IO
                                AutoInst.OpRef = 80
                                ' The counter start value is read from the text box when the reply
                                ' arrives, so any edit made after the start click is what gets
                                ' sent.
                                AutoInst.Payload = Txt_IOSetCounter.Text
                                ' Only "Rising" sends IOREGSET. Any other text sends IOREGRESET;
                                ' either reply goes on to the edge mode below.
                                If Txt_PulseRiseFall.Text = "Rising" Then
                                    AutoInst.PayloadCmd = ProtocolPackets.IO_SubCommands.IO_CNT_START_RISING
                                Else : AutoInst.PayloadCmd = ProtocolPackets.IO_SubCommands.IO_CNT_START_FALLING
                                End If
                                AutoInst.ToNode = Txt_PulseNodeId.Text
                                BaseStation.SendMessage(AutoInst.GetASCIIStr)
                            Catch ex As Exception
                                MessageBox.Show(ex.ToString)
                            End Try
                        End If

                    Case ProtocolPackets.IO_SubCommands.IO_CNT_START_RISING, ProtocolPackets.IO_SubCommands.IO_CNT_START_FALLING
                        If R.returnCode = ProtocolPackets.return_Codes.RC_ERES Then
                            MessageBox.Show("The field node already has the counter active.")
                            ConfigurePulseCounting = False
                        Else
                            Try
                                AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_IO
                                AutoInst.OpRef = 80
                                ' Incr, Decr and Reset map to 000100, 000200 and 000300. With any
                                ' other label text, Payload is not assigned in this step.
                                If Txt_PulseMode.Text = "Counter Incr" Then
                                    AutoInst.Payload = "000100"
                                ElseIf Txt_PulseMode.Text = "Counter Decr" Then
                                    AutoInst.Payload = "000200"
                                ElseIf Txt_PulseMode.Text = "Counter Reset" Then
                                    AutoInst.Payload = "000300"
                                End If
                                AutoInst.PayloadCmd = ProtocolPackets.IO_SubCommands.IO_FLAGS_SET
                                AutoInst.ToNode = Txt_PulseNodeId.Text
                                BaseStation.SendMessage(AutoInst.GetASCIIStr)
                            Catch ex As Exception
                                MessageBox.Show(ex.ToString)
                            End Try
                        End If

                    Case ProtocolPackets.IO_SubCommands.IO_FLAGS_SET
                        If R.returnCode = ProtocolPackets.return_Codes.RC_ERES Then
                            MessageBox.Show("The field node already has the counter active.")
                            ConfigurePulseCounting = False
                        Else
                            Try
                                AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_IO
                                AutoInst.OpRef = 80
                                AutoInst.Payload = Txt_PulseCreg.Text
                                AutoInst.PayloadCmd = ProtocolPackets.IO_SubCommands.IO_CREG_SET
                                AutoInst.ToNode = Txt_PulseNodeId.Text
                                BaseStation.SendMessage(AutoInst.GetASCIIStr)
                            Catch ex As Exception
                                MessageBox.Show(ex.ToString)
                            End Try
                        End If

                    ' Reached by the IO_CREG_SET reply that closes a normal chain and by any
                    ' unexpected reply, so the flag is cleared in both cases. The message appears
                    ' only when the return code is RC_ERES.
                    Case Else
                        If R.returnCode = ProtocolPackets.return_Codes.RC_ERES Then
                            MessageBox.Show("Error with set CREG command.")
                        End If
                        ConfigurePulseCounting = False
                End Select
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Toggles on Click: "Rising" becomes "Falling", and any other text, including empty, becomes
    ''' "Rising".
    ''' </summary>
    Private Sub Txt_PulseIORiseFall_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_PulseRiseFall.Click
        If Txt_PulseRiseFall.Text = "Rising" Then Txt_PulseRiseFall.Text = "Falling" Else Txt_PulseRiseFall.Text = "Rising"
    End Sub

    ''' <summary>
    ''' Starts the read chain. It clears both read boxes so that old values are not shown, sets
    ''' IORefresh and asks for the compare value. RefreashPulseCountingCont then asks for the
    ''' counter.
    ''' </summary>
    Private Sub RefreashPulseCounting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_PulseRead.Click
        Try
            If Cmd_Port.Text = "Close" Then
                If Txt_PulseNodeId.Text <> "" Then
                    IORefresh = True
                    Txt_IOReadCompare.Text = ""
                    Txt_IOReadCounter.Text = ""
                    Try
                        AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_IO
                        AutoInst.OpRef = 80
                        AutoInst.Payload = "000000"
                        AutoInst.PayloadCmd = ProtocolPackets.IO_SubCommands.IO_CMP_GET
                        AutoInst.ToNode = Txt_PulseNodeId.Text
                        BaseStation.SendMessage(AutoInst.GetASCIIStr)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                Else : MessageBox.Show("Please select a pin and node Id.")
                End If
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends IO_STOP to the node in Txt_EdgeNodeID, with a payload that differs from the pulse
    ''' stop. Cmd_SpecIOStop_Click also handles Cmd_EdgeIOStop.Click, so one click runs both this
    ''' raw stop and BaseStation.StopEdgeDetect.
    ''' </summary>
    Private Sub Cmd_EdgeIOStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_EdgeIOStop.Click

        Try
            If Cmd_Port.Text = "Close" Then

                If Txt_EdgeNodeID.Text <> "" Then
                    AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_IO
                    AutoInst.OpRef = 80
                    AutoInst.Payload = "000001"
                    AutoInst.PayloadCmd = ProtocolPackets.IO_SubCommands.IO_STOP
                    AutoInst.ToNode = Txt_EdgeNodeID.Text
                    BaseStation.SendMessage(AutoInst.GetASCIIStr)
                Else
                    MessageBox.Show("Invalid Node ID.")
                End If
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the Edge value last set by the Txt_IntAlarmRiseFall label. The result arrives in
    ''' SetupEventReportingHandle, which reports only failure.
    ''' </summary>
    Private Sub SetupEventReporting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_IntAlarm.Click
        Try
            If Cmd_Port.Text = "Close" Then
                Dim Callback As DataLinkNode.MacroCallback = AddressOf SetupEventReportingHandle

                If Txt_EdgeNodeID.Text <> "" Then
                    BaseStation.StartEdgeDetect(Edge, Txt_EdgeNodeID.Text, Callback)
                Else
                    MessageBox.Show("Invalid Node ID.")
                End If
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the same handler that starting edge detection uses, so a failed stop shows the same
    ''' configuring message.
    ''' </summary>
    Private Sub Cmd_SpecIOStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_EdgeIOStop.Click
        Try
            If Cmd_Port.Text = "Close" Then
                Dim Callback As DataLinkNode.MacroCallback = AddressOf SetupEventReportingHandle

                If Txt_EdgeNodeID.Text <> "" Then
                    BaseStation.StopEdgeDetect(Txt_EdgeNodeID.Text, Callback)
                Else
                    MessageBox.Show("Invalid Node ID.")
                End If
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Serves as the macro callback for both starting and stopping edge detection. MacroDesc is not
    ''' used, and success produces no output. It touches no cursor state, so unlike the sleep
    ''' handlers it does no thread marshalling.
    ''' </summary>
    Private Sub SetupEventReportingHandle(ByVal MacroDesc As String, ByVal Is_Successful As Boolean)
        If Not Is_Successful Then
            MessageBox.Show("Error: Configuring edge detect.")
        End If
    End Sub

    ''' <summary>
    ''' Keeps the label text and the Edge field in step, so after each click Edge holds the edge the
    ''' label shows. Any text other than "Rising" switches to Rising.
    ''' </summary>
    Private Sub Txt_IntAlarmRiseFall_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_IntAlarmRiseFall.Click
        If Txt_IntAlarmRiseFall.Text = "Rising" Then
            Txt_IntAlarmRiseFall.Text = "Falling"
            Edge = RisingFalling.FallingEdge
        Else
            Txt_IntAlarmRiseFall.Text = "Rising"
            Edge = RisingFalling.RisingEdge
        End If
    End Sub

    ''' <summary>
    ''' Cycles Deep Sleep to Light Sleep to Transmit to No Sleep and back to Deep Sleep, and sets
    ''' FieldNodeSleepLevel to match, which FieldNodeSleepConf then sends. Unlike the other label
    ''' toggles it requires the port to be open, and text outside the four values changes nothing.
    ''' </summary>
    Private Sub Txt_ModeSleepLevel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_ModeSleepLevel.Click
        Try
            If Cmd_Port.Text = "Close" Then
                If Txt_ModeSleepLevel.Text = "Deep Sleep" Then
                    Txt_ModeSleepLevel.Text = "Light Sleep"
                    FieldNodeSleepLevel = DutyCycleSleepLevels.LightSleep
                ElseIf Txt_ModeSleepLevel.Text = "Light Sleep" Then
                    Txt_ModeSleepLevel.Text = "Transmit"
                    FieldNodeSleepLevel = DutyCycleSleepLevels.TransmitOnly
                ElseIf Txt_ModeSleepLevel.Text = "Transmit" Then
                    Txt_ModeSleepLevel.Text = "No Sleep"
                    FieldNodeSleepLevel = DutyCycleSleepLevels.NoSleep
                ElseIf Txt_ModeSleepLevel.Text = "No Sleep" Then
                    Txt_ModeSleepLevel.Text = "Deep Sleep"
                    FieldNodeSleepLevel = DutyCycleSleepLevels.DeepSleep
                End If
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the master rest and sync times from their text boxes as one base-station macro, with
    ''' each passed through BigEndian_LittleEndian. The outcome comes back through
    ''' MasterSleepConfHandle.
    ''' </summary>
    Private Sub MasterSleepConf(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_ModeMasterConf.Click
        Try
            If Cmd_Port.Text = "Close" Then
                Dim Callback As DataLinkNode.MacroCallback = AddressOf MasterSleepConfHandle
                ' Locked here and unlocked in MasterSleepConfHandle, or below if the call fails.
                LockCursor()
                BaseStation.ConfigureBaseStationSleepCycle( _
                    BigEndian_LittleEndian(Txt_ModeMasterRest.Text), _
                    BigEndian_LittleEndian(Txt_ModeMasterSync.Text), Callback)
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            UnLockCursor()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub MasterSleepConfHandle(ByVal MacroDesc As String, ByVal Is_Successful As Boolean)
        ' The macro may report from another thread. BeginInvoke queues UnLockCursor on the form's
        ' thread without waiting, so the error message below can show before the cursor is
        ' unlocked.
        If Me.InvokeRequired Then
            Dim d As New NoArgumentCallback(AddressOf UnLockCursor)
            Me.BeginInvoke(d)
        Else
            UnLockCursor()
        End If
        If Not Is_Successful Then
            MessageBox.Show("Error: Configuring the Master Sleep Mode")
        End If
    End Sub

    ''' <summary>
    ''' The node ID must be exactly four characters, a stricter check than the non-empty test in the
    ''' other handlers. The sleep level is FieldNodeSleepLevel as chosen by the Txt_ModeSleepLevel
    ''' label. Both the level and the duration pass through BigEndian_LittleEndian.
    ''' </summary>
    Private Sub FieldNodeSleepConf(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_ModeFieldConf.Click
        Try
            If Cmd_Port.Text = "Close" Then
                If Txt_ModeNodeId.Text.Length = 4 Then
                    Dim Callback As DataLinkNode.MacroCallback = AddressOf FieldNodeSleepConfHandle
                    ' Locked here and unlocked in FieldNodeSleepConfHandle, or below if the call fails.
                    LockCursor()
                    BaseStation.ConfigureFieldNodeSleepCycle( _
                        Txt_ModeNodeId.Text, _
                        BigEndian_LittleEndian(Txt_ModeSleepDuration.Text), _
                        BigEndian_LittleEndian(FieldNodeSleepLevel), Callback)
                Else : MessageBox.Show("Error: Invalid Node ID.")
                End If
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            UnLockCursor()
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub FieldNodeSleepConfHandle(ByVal MacroDesc As String, ByVal Is_Successful As Boolean)
        ' Uses the same unlock marshalling as MasterSleepConfHandle, so the lock from each
        ' configure click is released whichever thread the macro reports on.
        If Me.InvokeRequired Then
            Dim d As New NoArgumentCallback(AddressOf UnLockCursor)
            Me.BeginInvoke(d)
        Else
            UnLockCursor()
        End If
        If Not Is_Successful Then
            MessageBox.Show("Error: Configuring the Field Node Sleep Mode")
        End If
    End Sub

    ''' <summary>
    ''' The button caption holds the toggle state. "Start Sleep" starts the base-station sleep cycle
    ''' and flips the caption to "Stop Sleep", and any other caption stops the cycle and flips it
    ''' back.
    ''' </summary>
    Private Sub Txt_ModeMasterStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_ModeMasterStart.Click
        Try
            If Cmd_Port.Text = "Close" Then
                If Cmd_ModeMasterStart.Text = "Start Sleep" Then
                    Cmd_ModeMasterStart.Text = "Stop Sleep"
                    BaseStation.StartSleepCycle()
                Else
                    Cmd_ModeMasterStart.Text = "Start Sleep"
                    BaseStation.StopSleepCycle()
                End If
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the mode of the node in Txt_GenIONodeId by sending CMD_SET with PAR_CMD_MODE. The
    ''' caption "DataMode" sends 01 and becomes "CmdMode", and any other caption sends 00 and
    ''' becomes "DataMode". No reply is awaited here, so the caption names the mode last requested.
    ''' </summary>
    Private Sub DataMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_DataMode.Click
        Try
            If Cmd_Port.Text = "Close" Then
                If Txt_GenIONodeId.Text <> "" Then
                    If Cmd_DataMode.Text = "DataMode" Then
                        Cmd_DataMode.Text = "CmdMode"
                        AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_SET
                        AutoInst.OpRef = "80"
                        AutoInst.Payload = "01" 'Cmd Mode
                        AutoInst.PayloadCmd = ProtocolPackets.Parameters_Attributes.PAR_CMD_MODE
                        AutoInst.ToNode = Txt_GenIONodeId.Text
                        BaseStation.SendMessage(AutoInst.GetASCIIStr)
                    Else
                        Cmd_DataMode.Text = "DataMode"
                        AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_SET
                        AutoInst.OpRef = "80"
                        AutoInst.Payload = "00" 'Data Mode
                        AutoInst.PayloadCmd = ProtocolPackets.Parameters_Attributes.PAR_CMD_MODE
                        AutoInst.ToNode = Txt_GenIONodeId.Text
                        BaseStation.SendMessage(AutoInst.GetASCIIStr)
                    End If
                Else : MessageBox.Show("Invalid Node ID.")
                End If
            Else : MessageBox.Show("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region " Windows Form Designer generated code "


    ''' <summary>
    ''' Delegate signatures for cross-thread calls. NoArgumentCallback matches
    ''' UnLockCursor for BeginInvoke.
    ''' </summary>
    Public Delegate Sub NewSensorReportEventHandler(ByVal output As ProtocolPackets.MessageOutput)

    ''' <summary>
    ''' O is taken ByRef, so a target method can replace the caller's object reference.
    ''' </summary>
    Public Delegate Sub Callback(ByRef O As Object, ByVal ClockTicks As Long)
    Public Delegate Sub NoArgumentCallback()
    Public Delegate Sub ObjectCallback(ByVal o As Object)

    Public Delegate Sub WarningAreaCallback(ByVal str As String, ByVal visible As Boolean)

    ''' <summary>
    ''' Carries one IO read result: node, pin, AnaOrDig, a pass flag and the value, all passed as
    ''' strings except the flag.
    ''' </summary>
    Public Delegate Sub IOReadContCallback(ByVal NodeID As String, ByVal Pin As String, ByVal AnaOrDig As String, ByVal Pass As Boolean, ByVal value As String)


#End Region


End Class

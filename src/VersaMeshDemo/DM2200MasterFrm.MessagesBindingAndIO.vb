' This partial form class handles the traffic that BaseStation raises: responses, output messages,
' sensor messages and diagnostics. Each handler may be raised off the UI thread, so it queues its
' matching Update method with BeginInvoke; that method reads `copy` of the packet into a
' form-level field (Resp, OutMsg or Diag), fills text boxes and tooltips, and logs through
' UpdateControls. Output messages are dispatched by type: with Chk_Acks checked a status report
' sends a CMD_SACK back to its node, bind requests go into the unbound-node list, and IO packets
' are decoded from hex into text. The binding and IO buttons only act when Cmd_Port shows "Close".
' They start BaseStation macros whose completion callbacks are marshalled back to the UI thread.
Partial Public Class DM2200MasterFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses neither argument and only writes a fixed log line. A failure in UpdateControls is shown
    ''' in a message box rather than passed to the caller.
    ''' </summary>
    Private Sub NewInstruction(ByRef Inst As Object, ByVal ClockTicks As Long)
        Try

            UpdateControls("New instruction was sent")

        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        End Try

    End Sub
#Region "Response"

    ''' <summary>
    ''' Blanks every response box and also clears the three tooltips that UpdateResponseControls
    ''' sets, so old code descriptions don't stay on hover.
    ''' </summary>
    Private Sub Cmd_Clear_Resp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Clear.Click


        Txt_RespAddress.Text = ""


        Txt_RespCmdString.Text = ""


        Txt_RespOpRef.Text = ""


        Txt_RespPayload.Text = ""


        Txt_RespOpCode.Text = ""


        ToolTip1.SetToolTip(Txt_RespOpCode, "")


        Txt_RespParaAttr.Text = ""


        ToolTip1.SetToolTip(Txt_RespParaAttr, "")


        Txt_RespRet.Text = ""


        ToolTip1.SetToolTip(Txt_RespRet, "")

    End Sub

#Region "Response"

    ''' <summary>
    ''' BaseStation may raise this from a worker thread. In that case R and clockticks go in an
    ''' object array to BeginInvoke, which queues UpdateResponseControls without waiting for it.
    ''' </summary>
    Private Sub ResponseHandle(ByRef R As ProtocolPackets.Response, ByVal clockticks As Long) Handles BaseStation.NewResponse

        If Me.InvokeRequired Then
            Dim MyDelegate As New Callback(AddressOf UpdateResponseControls)
            Me.BeginInvoke(MyDelegate, New Object() {R, clockticks})
        Else
            UpdateResponseControls(R, clockticks)
        End If

    End Sub

    ''' <summary>
    ''' R is typed Object so this method can be the Callback target, which makes the `copy` call
    ''' late-bound. Its result is kept in Resp, which this method and the pulse-counting helpers
    ''' below read.
    ''' </summary>
    Private Sub UpdateResponseControls(ByRef R As Object, ByVal ClockTicks As Long)
        Resp = R.copy
        Try


            'update response commandstring
            Txt_RespCmdString.Text = Resp.GetASCIIStr

            'update response address
            Txt_RespAddress.Text = Resp.FrmNode

            'update response op ref
            Txt_RespOpRef.Text = Resp.OpRef

            'update response payload
            Txt_RespPayload.Text = Resp.Payload

            'update response parameter attributes
            Txt_RespParaAttr.Text = Resp.PayloadCmd.ToString
            ' The tooltip shows GetCodeDesc's text for the numeric attribute, while the box shows
            ' the enum name.
            ToolTip1.SetToolTip(Txt_RespParaAttr, Resp.GetCodeDesc(Resp.PayloadCmd))

            'update response opcode
            Txt_RespOpCode.Text = Resp.OpCode.ToString
            ToolTip1.SetToolTip(Txt_RespOpCode, Resp.GetCodeDesc(Resp.OpCode))

            'update Ret Codes
            Txt_RespRet.Text = Resp.returnCode.ToString
            ToolTip1.SetToolTip(Txt_RespRet, Resp.GetCodeDesc(Resp.returnCode))


            ' Only ACK, RC_OK and RC_OKRET count as success. Any other code logs the opcode with
            ' the error code. Success logs opcode, attribute and payload instead.
            If Resp.returnCode <> ProtocolPackets.return_Codes.ACK And Resp.returnCode <> ProtocolPackets.return_Codes.RC_OK And Resp.returnCode <> ProtocolPackets.return_Codes.RC_OKRET Then
                UpdateControls("New Response (" & Resp.OpCode.ToString & ") Message, error code (" & Resp.returnCode.ToString & ")")
            Else
                UpdateControls("New Response (" & Resp.OpCode.ToString & "," & Resp.PayloadCmd.ToString & "," & Resp.Payload & ")")

            End If


            ' A CMD_LOCALE reply makes its sender the current node. The ESN is built by reversing
            ' the first four hex pairs, so a payload starting "12345678" shows "78563412". A
            ' payload shorter than 8 characters throws and ends in the Catch.
            If Resp.OpCode = ProtocolPackets.Op_Codes.CMD_LOCALE Then
                BaseStation.NodeId = Resp.FrmNode
                Txt_CurrentNodeId.Text = BaseStation.NodeId
                Txt_CurrentESN.Text = Resp.Payload.Substring(6, 2) & Resp.Payload.Substring(4, 2) & Resp.Payload.Substring(2, 2) & Resp.Payload.Substring(0, 2)
                Me.Text = "Node Id: " & BaseStation.NodeId
            End If


            ' A GET of PAR_LH carries the node id itself in the payload, so it is copied as is,
            ' with no byte reversal.
            If Resp.PayloadCmd = ProtocolPackets.Parameters_Attributes.PAR_LH And Resp.OpCode = ProtocolPackets.Op_Codes.CMD_GET Then
                BaseStation.NodeId = Resp.Payload
                Txt_CurrentNodeId.Text = BaseStation.NodeId
                Me.Text = "Node Id: " & BaseStation.NodeId
            End If

            ' The title changes to "Master Node Id" only when the ATTR_MID payload equals the node
            ' id already held by BaseStation. This depends on an earlier CMD_LOCALE or PAR_LH
            ' reply having set that id.
            If Resp.PayloadCmd = ProtocolPackets.Parameters_Attributes.ATTR_MID Then
                If BaseStation.NodeId = Resp.Payload Then
                    Me.Text = "Master Node Id: " & BaseStation.NodeId
                End If
            End If


            ' These flags are independent, so a single response can feed both helpers:
            ' configuration first, then refresh.
            If ConfigurePulseCounting = True Then

                ConfigPulseCountingCont(Resp)

            End If

            If IORefresh = True Then

                RefreashPulseCountingCont(Resp)

            End If

        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        End Try

    End Sub

#End Region

    Private Sub Cmd_OutputClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OutputClear.Click


        Txt_OutputCmdStr.Text = ""


        Txt_OutputPayload.Text = ""


        Txt_OutputOpcode.Text = ""


        ToolTip1.SetToolTip(Txt_OutputOpcode, "")


        Txt_OutputType.Text = ""


        ToolTip1.SetToolTip(Txt_OutputType, "")

    End Sub

    ''' <summary>
    ''' Reads the form-level OutMsg, not O. It sends only when Chk_Acks is checked and the type is
    ''' MSG_ST, so a call made for MSG_BR sends nothing.
    ''' </summary>
    Private Sub NewBridgeHeartbeat(ByRef O As ProtocolPackets.MessageOutput, ByVal ClockTicks As Long)

        If Chk_Acks.Checked = True Then

            Dim Inst As New ProtocolPackets.Instruction

            If OutMsg.type = ProtocolPackets.OutputType.MSG_ST Then
                ' The shared status counter restarts at zero for each status report acknowledged
                ' here.
                MsgStCounts = 0
                Try

                    Inst.OpCode = ProtocolPackets.Op_Codes.CMD_SACK
                    Inst.OpRef = "80"
                    Inst.Payload = "00000000"
                    Inst.PayloadCmd = ProtocolPackets.Parameters_Attributes.NONE
                    ' The first four Status characters are the reporting node, the same id written
                    ' to the log. The SACK goes back to it with op ref "80" and an all-zero
                    ' four-byte payload.
                    Inst.ToNode = OutMsg.Status.Substring(0, 4)

                    BaseStation.SendMessage(Inst.GetASCIIStr)


                Catch ex As Exception

                    MessageBox.Show(ex.ToString)

                End Try

            End If

            Inst = Nothing

        End If

    End Sub

#Region "Output"

    ''' <summary>
    ''' Same marshalling as ResponseHandle, here for output messages.
    ''' </summary>
    Private Sub OutputHandle(ByRef O As ProtocolPackets.MessageOutput, ByVal clockticks As Long) Handles BaseStation.NewOutput

        If Me.InvokeRequired Then
            Dim MyDelegate As New Callback(AddressOf UpdateOutputControls)
            Me.BeginInvoke(MyDelegate, New Object() {O, clockticks})
        Else
            UpdateOutputControls(O, clockticks)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the response path there is no Try block here. A Status too short for a case's
    ''' Substring throws out of this method.
    ''' </summary>
    Private Sub UpdateOutputControls(ByRef O As Object, ByVal clockticks As Long)
        OutMsg = O.copy

        Txt_OutputCmdStr.Text = OutMsg.GetASCIIStr

        Txt_OutputPayload.Text = OutMsg.Status


        Txt_OutputOpcode.Text = OutMsg.Opcode.ToString
        ToolTip1.SetToolTip(Txt_OutputOpcode, OutMsg.Opcode.ToString)


        Txt_OutputType.Text = OutMsg.type.ToString
        ToolTip1.SetToolTip(Txt_OutputType, OutMsg.type.ToString)

        ' Each case assumes a minimum Status length: 4 characters for the node id, 8 for a bind
        ' ESN, 16 for an alarm.
        Select Case OutMsg.type

            Case ProtocolPackets.OutputType.MSG_ST

                UpdateControls("New Status report from (" & OutMsg.Status.Substring(0, 4) & ")")

                NewBridgeHeartbeat(OutMsg, clockticks)

            Case ProtocolPackets.OutputType.MSG_DATAACK

                UpdateControls("New Output(" & OutMsg.type.ToString & ") message ," & OutMsg.Status.Substring(0, 4))

            Case ProtocolPackets.OutputType.MSG_DATA

                UpdateControls("New Output(" & OutMsg.type.ToString & ") message ," & OutMsg.Status.Substring(0, 4))

            Case ProtocolPackets.OutputType.MSG_TRACEACK

                UpdateControls("New Output(" & OutMsg.type.ToString & ") message ," & OutMsg.Status.Substring(0, 4))

            Case ProtocolPackets.OutputType.MSG_BINDREQ

                ' The logged ESN reverses the byte pairs, so "A1B2C3D4" shows as "D4C3B2A1".
                ' NewBindRequest stores the unreversed order.
                UpdateControls("Bind Request:" & OutMsg.Status.Substring(6, 2) & OutMsg.Status.Substring(4, 2) & OutMsg.Status.Substring(2, 2) & OutMsg.Status.Substring(0, 2))

                NewBindRequest(OutMsg)

            Case ProtocolPackets.OutputType.MSG_ALRM

                ' The alarm log shows characters 8 to 15 with their byte pairs reversed, then "-"
                ' and the four-character node id.
                UpdateControls("Sensor Alarm:" & OutMsg.Status.Substring(14, 2) & OutMsg.Status.Substring(12, 2) & OutMsg.Status.Substring(10, 2) & OutMsg.Status.Substring(8, 2) & "-" & OutMsg.Status.Substring(0, 4))


            Case ProtocolPackets.OutputType.MSG_BR

                UpdateControls("Missing Sensor Report")

                NewBridgeHeartbeat(OutMsg, clockticks)

            Case ProtocolPackets.OutputType.MSG_IO

                UpdateControls("New Field Node Data Packet")

                ProcessDataString(OutMsg)

            Case Else

                UpdateControls("New Output(" & OutMsg.type.ToString & ") message.")

        End Select

    End Sub

#End Region

#Region "Sensor"

    Private Sub SensorHandle(ByRef S As ProtocolPackets.SensorData, ByVal clockticks As Long) Handles BaseStation.NewSensorMessage
        If Me.InvokeRequired Then
            Dim MyDelegate As New Callback(AddressOf UpdateSensorControls)
            Me.BeginInvoke(MyDelegate, New Object() {S, clockticks})
        Else
            UpdateSensorControls(S, clockticks)
        End If
    End Sub

    Private Sub UpdateSensorControls(ByRef S As Object, ByVal Clockticks As Long)

        UpdateControls("New sensor format message.")

    End Sub

#End Region

#Region "Data pull"

    ''' <summary>
    ''' Only clears the decoded text. The list of unbound nodes and the other panels are left as
    ''' they are.
    ''' </summary>
    Private Sub cmd_dataClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_dataClear.Click

        Txt_DataText.Text = ""

    End Sub

    ''' <summary>
    ''' Decodes hex pairs starting at index 6. It skips the first six characters and decodes
    ''' (Length-8)/2 pairs, so the last two are left out. For a Status of 14 characters that is 3
    ''' pairs, at 6, 8 and 10, and characters 12-13 are not decoded.
    ''' </summary>
    Private Sub ProcessDataString(ByVal O As ProtocolPackets.MessageOutput)

        Dim A As String = ""

        Try

            ' Length 8 gives a bound of 0, so nothing is decoded. Shorter Status gives a negative
            ' bound that cannot convert to Byte, which ends in the Catch.
            For i As Byte = 1 To (O.Status.Length - 8) / 2

                ' Each pair is parsed as hex and turned into a character, so "41" becomes "A".
                A &= Chr(CLng("&H" & O.Status.Substring(6 + (i - 1) * 2, 2)))

            Next

            ' New text is put in front, so the newest packet shows at the top of the box.
            Txt_DataText.Text = A & Txt_DataText.Text

        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        End Try

    End Sub

#End Region

#End Region

#Region "Diagnostic"

    ''' <summary>
    ''' Same marshalling pattern, for diagnostic messages.
    ''' </summary>
    Private Sub DiagHandle(ByRef D As ProtocolPackets.Diagnostics, ByVal clockticks As Long) Handles BaseStation.NewDiagnostic

        If Me.InvokeRequired Then
            Dim MyDelegate As New Callback(AddressOf UpdateDiagnosticControls)
            Me.BeginInvoke(MyDelegate, New Object() {D, clockticks})
        Else
            UpdateDiagnosticControls(D, clockticks)
        End If


    End Sub

    ''' <summary>
    ''' The logged line adds the raw ASCII command string to the fixed prefix. The value box shows
    ''' GetErrorMsg rather than a raw number.
    ''' </summary>
    Private Sub UpdateDiagnosticControls(ByRef D As Object, ByVal ClockTicks As Long)

        Diag = D.copy

        Txt_DiagCmdStr.Text = Diag.GetASCIIStr
        Txt_DiagSystem.Text = Diag.System
        Txt_DiagValue.Text = Diag.GetErrorMsg
        UpdateControls("New Diagnostic Message." & Diag.GetASCIIStr)

    End Sub

#End Region

#Region "Binding"

    ''' <summary>
    ''' Clears LookingtoBindNode and disables Send, so a new four-character node id must be typed
    ''' before another bind.
    ''' </summary>
    Private Sub Cmd_BindClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmd_BindClear.Click
        Txt_BindESN.Text = ""
        Txt_BindNeighbor.Text = ""
        Txt_BindNodeId.Text = ""
        LookingtoBindNode = False
        Cmd_BindSend.Enabled = False
    End Sub

    ''' <summary>
    ''' Cmd_Port shows "Close" while the port is open, so that text is the open check. A bind needs
    ''' a four-character node id and an active node with a non-empty ESN. The ESN is read from the
    ''' text box before the fields are cleared, so the matching list entry can still be found. The
    ''' cursor stays locked until FinshedBindingHandle runs.
    ''' </summary>
    Private Sub Cmd_BindSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmd_BindSend.Click
        Try

            If Cmd_Port.Text = "Close" Then

                If Cmd_Port.Text = "Open" Then

                    MsgBox("Port not open.")

                Else

                    If Txt_BindNodeId.Text.Length = 4 And CurrentlyActiveUnboundNode.ESN <> "" Then

                        UpdateControls("Binding New Node.")

                        CurrentlyActiveUnboundNode.NewNodeID = Txt_BindNodeId.Text

                        LockCursor()

                        Dim D As New NetworkNodes.DataLinkNode.MacroCallback(AddressOf FinshedBindingHandle)

                        BaseStation.BindNode(CurrentlyActiveUnboundNode.Neighbor, CurrentlyActiveUnboundNode.ESN, CurrentlyActiveUnboundNode.NewNodeID, D)

                        Dim ESN As String = Txt_BindESN.Text

                        Txt_BindESN.Text = ""
                        Txt_BindNeighbor.Text = ""
                        Txt_BindNodeId.Text = ""


                        ' Exit For follows Remove straight away, so the loop never goes on over
                        ' the changed Items collection.
                        For Each UnboundNode In Lst_UnboundNodes.Items

                            If UnboundNode.ESN = ESN Then
                                Lst_UnboundNodes.Items.Remove(UnboundNode)
                                Lst_UnboundNodes.Refresh()
                                Exit For
                            End If

                        Next


                    Else

                        MessageBox.Show("Invalid bind data.")

                    End If

                End If

            Else

                MessageBox.Show("Port not open.")

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Completion callback for the BindNode macro. On failure only the cursor is unlocked, through
    ''' the UI thread when needed, and the list is left as it is.
    ''' </summary>
    Private Sub FinshedBindingHandle(ByVal MacroDesc As String, ByVal Is_Successful As Boolean)

        If Not Is_Successful Then

            If Me.InvokeRequired Then
                Dim MyDeligate As New NoArgumentCallback(AddressOf UnLockCursor)
                Me.BeginInvoke(MyDeligate)
            Else
                UnLockCursor()
            End If

            MessageBox.Show("Error binding node.")

        Else

            If Me.InvokeRequired Then
                ' Success runs FinishedBinding on the UI thread, which also resets the node
                ' list.
                Dim MyDeligate As New NoArgumentCallback(AddressOf FinishedBinding)
                Me.BeginInvoke(MyDeligate)

            Else
                FinishedBinding()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Unlocks the cursor, then resets the node combo to its single "All " entry before calling
    ''' FinishedScanning.
    ''' </summary>
    Private Sub FinishedBinding()

        UnLockCursor()
        Combo_InstNodeId.Items.Clear()
        Combo_InstNodeId.Items.Add("All ")
        FinishedScanning()

    End Sub

    ''' <summary>
    ''' Every edit is copied into the active node's NewNodeID. Send is enabled when the text reaches
    ''' four characters and is not disabled here again, so Cmd_BindSend_Click checks the length once
    ''' more.
    ''' </summary>
    Private Sub Txt_BindNodeId_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt_BindNodeId.TextChanged

        CurrentlyActiveUnboundNode.NewNodeID = Txt_BindNodeId.Text

        If Txt_BindNodeId.Text.Length = 4 Then
            Cmd_BindSend.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' A request whose ESN (the first 8 Status characters) is already listed is ignored. Otherwise
    ''' the neighbour comes from characters 12 to 15 and the hop count is fixed at "01". For
    ''' example, "A1B2C3D40000E5F6" gives ESN "A1B2C3D4" and neighbour "E5F6".
    ''' </summary>
    Private Sub NewBindRequest(ByVal OutMsg As ProtocolPackets.MessageOutput)

        Try

            UnboundNode = New NetworkNodes.UnboundNode

            ' The form-level UnboundNode field is used as the loop variable, so after the loop it
            ' holds the last entry looked at.
            For Each UnboundNode In Lst_UnboundNodes.Items

                If UnboundNode.ESN = OutMsg.Status.Substring(0, 8) Then

                    Exit Sub

                End If

            Next

            UnboundNode = New NetworkNodes.UnboundNode

            UnboundNode.ESN = OutMsg.Status.Substring(0, 8)
            UnboundNode.Neighbor = OutMsg.Status.Substring(12, 4)

            UnboundNode.NewNodeID = ""
            UnboundNode.NumberOfHops = "01"

            Lst_UnboundNodes.Items.Add(UnboundNode)
            Lst_UnboundNodes.Refresh()

            ' The new node becomes the active one only when the bind panel is empty. A bind
            ' already being edited is not replaced.
            If Txt_BindESN.Text = "" Then

                CurrentlyActiveUnboundNode = UnboundNode


                Txt_BindESN.Text = UnboundNode.ESN
                Txt_BindNeighbor.Text = UnboundNode.Neighbor
                Txt_BindHops.Text = UnboundNode.NumberOfHops
                Txt_BindNodeId.Text = UnboundNode.NewNodeID


            End If

            UnboundNode = Nothing

        Catch ex As Exception

            MessageBox.Show(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Removes only the selected entry. Which node is active and what the bind boxes show are left
    ''' unchanged.
    ''' </summary>
    Private Sub Mnu_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mnu_Remove.Click

        Lst_UnboundNodes.Items.Remove(Lst_UnboundNodes.SelectedItem)

        Lst_UnboundNodes.Refresh()

    End Sub

    ''' <summary>
    ''' Loads the selected entry into the bind fields and enables Send only if its stored node id is
    ''' four characters long. Any exception is dropped by the empty Catch, leaving the fields as far
    ''' as they were filled.
    ''' </summary>
    Private Sub Mnu_Select_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Mnu_Select.Click

        Try

            CurrentlyActiveUnboundNode = Lst_UnboundNodes.SelectedItem
            Txt_BindESN.Text = CurrentlyActiveUnboundNode.ESN
            Txt_BindNeighbor.Text = CurrentlyActiveUnboundNode.Neighbor
            Txt_BindHops.Text = CurrentlyActiveUnboundNode.NumberOfHops
            Txt_BindNodeId.Text = CurrentlyActiveUnboundNode.NewNodeID
            If Txt_BindNodeId.Text.Length = 4 Then
                Cmd_BindSend.Enabled = True
            End If

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Makes selecting in the list behave the same as the Select menu item.
    ''' </summary>
    Private Sub Lst_UnboundNodes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Mnu_Select_Click(sender, e)

    End Sub

#End Region

#Region "Instructions"

    ''' <summary>
    ''' Reuses the form-level AutoInst to send CMD_MASTER with no payload to node "0000" and op ref
    ''' "80".
    ''' </summary>
    Private Sub Cmd_Master_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmd_Master.Click

        If Cmd_Port.Text = "Close" Then

            AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_MASTER
            AutoInst.OpRef = "80"
            AutoInst.Payload = ""
            AutoInst.PayloadCmd = ProtocolPackets.Parameters_Attributes.NONE
            AutoInst.ToNode = "0000"

            BaseStation.SendMessage(AutoInst.GetASCIIStr)

        Else

            MessageBox.Show("Port not open.")

        End If

    End Sub

    ''' <summary>
    ''' Switching to "out" enables the level box starting at "low". Switching to "in" blanks and
    ''' disables it. Nothing happens while the box is disabled, which ConfigAnaDig does for analog
    ''' pins.
    ''' </summary>
    Private Sub ConfigInOut(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_IOConfigInOut.Click

        If Cmd_Port.Text = "Close" Then
            If Txt_IOConfigInOut.Enabled = True Then
                If Txt_IOConfigInOut.Text = "in" Then
                    Txt_IOConfigInOut.Text = "out"
                    Txt_IOConfigHighLow.Text = "low"
                    Txt_IOConfigHighLow.Enabled = True
                Else
                    Txt_IOConfigInOut.Text = "in"
                    Txt_IOConfigHighLow.Text = ""
                    Txt_IOConfigHighLow.Enabled = False
                End If
            End If
        Else
            MessageBox.Show("Port not open.")
        End If

    End Sub

    ''' <summary>
    ''' Toggles the output level, then enables the in/out box again.
    ''' </summary>
    Private Sub ConfigureHighLow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_IOConfigHighLow.Click

        If Txt_IOConfigHighLow.Enabled = True Then
            If Txt_IOConfigHighLow.Text = "high" Then
                Txt_IOConfigHighLow.Text = "low"
            Else
                Txt_IOConfigHighLow.Text = "high"
            End If
            Txt_IOConfigInOut.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Sets the read mode passed to ReadIO. IOReadCont also uses it to decide how to show the
    ''' result.
    ''' </summary>
    Private Sub ReadAnaDig(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_IOReadAnaDig.Click

        If Txt_IOReadAnaDig.Text = "ana" Then
            Txt_IOReadAnaDig.Text = "dig"
        Else
            Txt_IOReadAnaDig.Text = "ana"
        End If

    End Sub

    ''' <summary>
    ''' Digital defaults to output low with both boxes enabled. Analog forces "in", blanks the level
    ''' and locks both boxes. These three texts go unchanged to ConfigureIO.
    ''' </summary>
    Private Sub ConfigAnaDig(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_IOConfigAnaDig.Click

        If Txt_IOConfigAnaDig.Text = "ana" Then
            Txt_IOConfigAnaDig.Text = "dig"
            Txt_IOConfigInOut.Text = "out"
            Txt_IOConfigInOut.Enabled = True
            Txt_IOConfigHighLow.Text = "low"
            Txt_IOConfigHighLow.Enabled = True
        Else
            Txt_IOConfigAnaDig.Text = "ana"
            Txt_IOConfigInOut.Text = "in"
            Txt_IOConfigInOut.Enabled = False
            Txt_IOConfigHighLow.Text = ""
            Txt_IOConfigHighLow.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' CByte of the pin text throws for text that isn't a number or is outside 0-255. The Catch
    ''' then shows the message.
    ''' </summary>
    Private Sub IOConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMD_IOConfig.Click

        Try

            If Cmd_Port.Text = "Close" Then

                If Txt_GenIONodeId.Text <> "" And Txt_IOPIN.Text <> "" Then


                    Dim F As New NetworkNodes.DataLinkNode.MacroCallback(AddressOf FinishIOConfigure)

                    BaseStation.ConfigureIO(Txt_GenIONodeId.Text, CByte(Txt_IOPIN.Text), Txt_IOConfigAnaDig.Text, Txt_IOConfigHighLow.Text, Txt_IOConfigInOut.Text, F)


                Else

                    MessageBox.Show("Please enter a pin and node Id.")

                End If

            Else

                MessageBox.Show("Port not open.")

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Only failure is reported. A successful configuration gives no feedback.
    ''' </summary>
    Private Sub FinishIOConfigure(ByVal str As String, ByVal passed As Boolean)

        If passed = False Then
            MessageBox.Show("Error: configureing IO")
        End If

    End Sub

    ''' <summary>
    ''' Unlike ConfigureIO, ReadIO is given the pin as raw text. IOReadContHandle receives the
    ''' result.
    ''' </summary>
    Private Sub Cmd_IORead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_IORead.Click

        Try

            If Cmd_Port.Text = "Close" Then

                If Txt_GenIONodeId.Text <> "" And Txt_IOPIN.Text <> "" Then


                    Dim F As New NetworkNodes.BaseStation.IOReadCallback(AddressOf IOReadContHandle)


                    BaseStation.ReadIO(Txt_GenIONodeId.Text, Txt_IOPIN.Text, Txt_IOReadAnaDig.Text, F)


                Else

                    MessageBox.Show("Please select a pin and node Id.")

                End If

            Else

                MessageBox.Show("Port not open.")

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Marshals the read result to the UI thread, passing all five values in order.
    ''' </summary>
    Private Sub IOReadContHandle(ByVal NodeID As String, ByVal Pin As String, ByVal AnaOrDig As String, ByVal Pass As Boolean, ByVal value As String)

        If Me.InvokeRequired Then
            Dim d As New IOReadContCallback(AddressOf IOReadCont)
            Me.BeginInvoke(d, New Object() {NodeID, Pin, AnaOrDig, Pass, value})
        Else
            IOReadCont(NodeID, Pin, AnaOrDig, Pass, value)
        End If

    End Sub

    ''' <summary>
    ''' A failed read leaves the value box unchanged. In analog mode the raw value is shown. In
    ''' digital mode codes 00 to 07 are mapped to pin states, and any other value leaves the
    ''' previous text.
    ''' </summary>
    Private Sub IOReadCont(ByVal NodeID As String, ByVal Pin As String, ByVal AnaOrDig As String, ByVal Pass As Boolean, ByVal value As String)

        If Pass = True Then

            If AnaOrDig = "ana" Then

                Txt_IOReadValue.Text = value

            ElseIf value = "00" Then

                Txt_IOReadValue.Text = "Input Low"

            ElseIf value = "01" Then

                Txt_IOReadValue.Text = "Input High"

            ElseIf value = "02" Then

                Txt_IOReadValue.Text = "Output Low"

            ElseIf value = "03" Then

                Txt_IOReadValue.Text = "Output High"

            ElseIf value = "04" Or value = "05" Then

                Txt_IOReadValue.Text = "Analog In"

            ElseIf value = "06" Or value = "07" Then

                Txt_IOReadValue.Text = "Interupt"

            End If

        End If

    End Sub

#End Region

End Class

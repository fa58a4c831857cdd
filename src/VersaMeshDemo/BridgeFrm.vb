' A Windows Forms front end that drives a NetworkNodes.DataLinkNode over a serial port. Opening
' the port sends an automatic CMD_LOCALE instruction, whose response fills in the node id and ESN.
' The user then builds a manual Instruction from combo boxes and text boxes, sees its ASCII form
' previewed as each field changes, and sends it with Cmd_Send. Events the node raises for
' responses, diagnostics, sensor data and instructions are passed to the UI thread through
' BeginInvoke and the Callback delegate, then shown in text boxes and logged newest-first in
' Txt_Notify. The Cmd_Port caption, "Open" or "Close", is the port state that the handlers read.
Option Explicit On 

Imports NetworkNodes
Imports ProtocolPackets
Imports System.IO.Ports

Public Class BridgeFrm
    ''' <summary>
    ''' The node whose events are handled below. Its AsciiorBinaryComm mode is "Binary" except
    ''' during a raw serial send.
    ''' </summary>
    Public WithEvents Node As NetworkNodes.DataLinkNode
    ''' <summary>
    ''' Inst is the manual instruction, built up one field at a time by the Inst_* handlers.
    ''' AutoInst is kept apart so the startup query never overwrites what the user has entered.
    ''' </summary>
    Private Inst As New ProtocolPackets.Instruction
    Private AutoInst As New ProtocolPackets.Instruction
    ''' <summary>
    ''' Replaced by a copy of each incoming response in UpdateResponseControls.
    ''' </summary>
    Private Resp As New ProtocolPackets.Response
    Private Sens As New ProtocolPackets.SensorData
    Private OutMsg As New ProtocolPackets.MessageOutput
    Private Diag As New ProtocolPackets.Diagnostics
    ''' <summary>
    ''' Opcode and NodeIdSelected together decide whether Send is enabled, through CanSendInst.
    ''' Startup asks UpdateResponseControls to run StartupRoutine again. Form1_Load sets every flag
    ''' to False.
    ''' </summary>
    Private Opcode, NodeIdSelected, ESN, Status, Rssi, Startup, ConfgHost, BindDataNode As Boolean
    Private BindSensorNode As Boolean

    ''' <summary>
    ''' Shared signature for the Update* and NewInstruction targets of BeginInvoke. The Object array
    ''' passed with it supplies O and ClockTick in that order.
    ''' </summary>
    Protected Delegate Sub Callback(ByRef O As Object, ByVal ClockTick As Long)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region " Form Operations "

    ''' <summary>
    ''' Starts in binary mode with every flag cleared, and lists the opcodes a manual instruction
    ''' may use. Picking one of them fills the parameter list through Inst_OpCode.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cmd_Port.Text = "Open"
        Node.AsciiorBinaryComm = "Binary"
        Opcode = False
        NodeIdSelected = False
        ESN = False
        Status = False
        Rssi = False
        Startup = False
        ConfgHost = False
        BindDataNode = False
        BindSensorNode = False
        Combo_InstOpCode.Items.Add(ProtocolPackets.Op_Codes.CMD_SET)
        Combo_InstOpCode.Items.Add(ProtocolPackets.Op_Codes.CMD_GET)
        Combo_InstOpCode.Items.Add(ProtocolPackets.Op_Codes.CMD_RESET)
        Combo_InstOpCode.Items.Add(ProtocolPackets.Op_Codes.Boot_Instruction)
        Combo_InstOpCode.Items.Add(ProtocolPackets.Op_Codes.Download_Instruction)
        Combo_InstOpCode.Items.Add(ProtocolPackets.Op_Codes.Sleep_Instruction)
        Combo_InstOpCode.Items.Add(ProtocolPackets.Op_Codes.CMD_LOCALE)
        Combo_InstOpCode.Items.Add(ProtocolPackets.Op_Codes.CMD_IO)
        Combo_InstOpCode.Items.Add(ProtocolPackets.Op_Codes.CMD_BIND)
        Combo_InstOpCode.Items.Add(ProtocolPackets.Op_Codes.CMD_SENS)
        Combo_InstOpCode.Items.Add(ProtocolPackets.Op_Codes.Read_Current_Status_Instruction)

    End Sub

    ''' <summary>
    ''' Closes the port only if the node reports it open, so closing the form with no port open is
    ''' harmless.
    ''' </summary>
    Private Sub Form1_UnLoad(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Node.CommIsOpen Then Node.CloseComm()
    End Sub

    ''' <summary>
    ''' Forces the form back to 352 by 368 on every resize, so the layout can't be stretched or
    ''' shrunk.
    ''' </summary>
    Private Sub Frame_Lock(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Height = 368
        Me.Width = 352
    End Sub

    Private Sub Cmd_NotifyClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_NotifyClear.Click
        Txt_Notify.Text = ""
    End Sub

    ''' <summary>
    ''' Rebuilds the parameter combo to fit the chosen opcode. Inside this method the Opcode
    ''' parameter hides the Boolean field of the same name.
    ''' </summary>
    Private Sub AddParametersAttributes(ByVal Opcode As ProtocolPackets.Op_Codes)
        Combo_InstParaAttr.Items.Clear()
        Select Case Opcode
            ' CMD_SET offers a longer list than CMD_GET. It adds items such as DestinationAddress,
            ' PAR_ENCR_K, StayAwakeMode, ScanGap, Frequency and HostHardware that GET does not
            ' list.
            Case ProtocolPackets.Op_Codes.CMD_SET
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.PAR_LH)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.DestinationAddress)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.PAR_ENCR_K)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.LinkRate)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.APM)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.FEC)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.BandType)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.StayAwakeBand)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.PAR_NID)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.PAR_RETRY)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.MaxCTS)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.AdaptiveSwitchTo9600)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ConfigByte)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ScanConfig)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.SensorReportInterval)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.EnableCommissioning)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.BufferTime)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ActiveScanDuration)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.StayAwakeMode)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.WakeInterval)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ScanGap)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.PAR_CYC_SLEEP)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.SecurityEnabled)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.DestinationESN)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ActiveScan)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.KeyExchangeTimeout)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.DiversityEnabled)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.Frequency)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.NumSweeps)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.Antenna)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ATTR_ESN)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ModuleHardware)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ModuleSoftware)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.HostHardware)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.HostSoftware)
            Case ProtocolPackets.Op_Codes.CMD_GET
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.PAR_LH)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.LinkRate)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.APM)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.FEC)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.BandType)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.StayAwakeBand)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.PAR_NID)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.PAR_RETRY)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.MaxCTS)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.AdaptiveSwitchTo9600)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ConfigByte)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ScanConfig)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.SensorReportInterval)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.WakeInterval)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.SecurityEnabled)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.DestinationESN)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ActiveScan)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.NumSweeps)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.Antenna)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ATTR_ESN)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ModuleHardware)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.ModuleSoftware)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.HostSoftware)
            ' CMD_IO fills the same combo with IO_SubCommands values instead of
            ' Parameters_Attributes. Inst_ParaAttr turns either kind into a byte with CByte.
            Case ProtocolPackets.Op_Codes.CMD_IO
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Write_OutputDiscrete_High)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Write_OutputDiscrete_Low)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Write_OutputDiscrete_Toggle)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Write_Single_OutputDiscrete)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Write_Serial_Output)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.ADC_Channel_Sample)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Read_All)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Read_InputDiscrete_State)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Read_Current_Encoder_Count)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Read_Total_Encoder_Count)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Read_Encoder_Count_Since_LastCommand)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Read_Serial_Number)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Read_Board_Temp)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Read_External_Temp)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Read_Power_Supply_Volt)
                Combo_InstParaAttr.Items.Add(ProtocolPackets.IO_SubCommands.Read_OutputDiscrete_State)
            ' Every other opcode, such as CMD_RESET or CMD_LOCALE, gets NONE as its only choice.
            Case Else
                Combo_InstParaAttr.Items.Add(ProtocolPackets.Parameters_Attributes.NONE)
        End Select
        ' Selecting index 0 of the freshly filled list raises SelectedIndexChanged, so
        ' Inst_ParaAttr sets Inst.PayloadCmd to the first entry without any click from the user.
        Combo_InstParaAttr.SelectedIndex = 0
    End Sub

#End Region

#Region " Buttons "

    ''' <summary>
    ''' Toggles the port. ConfgHost is cleared on every click.
    ''' </summary>
    Private Sub Cmd_Port_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Port.Click
        ConfgHost = False

        If Cmd_Port.Text = "Open" Then
            Try
                ' The port number comes from the text box, and the line settings are fixed at
                ' 19200 baud, 8 data bits, no parity and one stop bit. A non-numeric port number
                ' makes CInt throw, and so does a failed open. Either way the caption stays "Open"
                ' and the port box stays editable.
                Node.OpenComm(CInt(Txt_PortNumber.Text), 19200, 8, Parity.None, StopBits.One)
                Cmd_Port.Text = "Close"
                Txt_PortNumber.ReadOnly = True
                ' Startup is set first, but StartupRoutine clears it again after its send.
                ' Response handling therefore repeats the routine only if something sets Startup
                ' again.
                Startup = True
                AutoInst.OpRef = "81"
                StartupRoutine()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            ' Closing has no error handling. The caption still serves as the port state for every
            ' handler below.
            Node.CloseComm()
            Cmd_Port.Text = "Open"
            Txt_PortNumber.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Logging can only be turned on once the node's Log reports a file available. Turning it off
    ''' needs no such check.
    ''' </summary>
    Private Sub Cmd_MsgLogOn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cmd_MsgLogOn.Click
        If Cmd_MsgLogOn.Text = "Log Messages" Then
            If Node.Log.LogFileAvaliable Then
                Cmd_MsgLogOn.Text = "End Logging"
                Node.LogMessages = True
            Else
                MessageBox.Show("No Log File Open. Go to Log File and Open a File")
            End If
        Else
            Cmd_MsgLogOn.Text = "Log Messages"
            Node.LogMessages = False
        End If
    End Sub

    ''' <summary>
    ''' Sends CMD_LOCALE to address "0000" with no parameter and an empty payload.
    ''' UpdateResponseControls reads the node id and ESN from the reply.
    ''' </summary>
    Private Sub StartupRoutine()
        AutoInst.OpCode = ProtocolPackets.Op_Codes.CMD_LOCALE
        AutoInst.PayloadCmd = ProtocolPackets.Parameters_Attributes.NONE
        AutoInst.Payload = ""
        AutoInst.OpRef = "81"
        AutoInst.ToNode = "0000"
        Node.SendMessage(AutoInst.GetASCIIStr)
        Startup = False
    End Sub

    ''' <summary>
    ''' Also handles the node's InvalidMessage event, with the message text as str. New lines are
    ''' put at the top, so the newest entry comes first.
    ''' </summary>
    Private Sub UpdateControls(ByVal str As String) Handles Node.InvalidMessage

        ' Past 30000 characters, only the first 15000 are kept, which are the newest entries. For
        ' example, a 30001-character log is cut to 15000 characters before str and a line break
        ' are added in front.
        If Txt_Notify.Text.Length > 30000 Then
            Txt_Notify.Text = Txt_Notify.Text.Substring(0, 15000)
        End If

        If Txt_Notify.Text = "" Then
            Txt_Notify.Text = str
        Else
            Txt_Notify.Text = str & vbCrLf & Txt_Notify.Text
        End If
    End Sub

#End Region

#Region "Manual Instruction"

    ''' <summary>
    ''' Send needs both an opcode choice and a valid four-character address. OpRef and payload do
    ''' not affect it.
    ''' </summary>
    Private Function CanSendInst() As Boolean
        Return Opcode And NodeIdSelected
    End Function

    ''' <summary>
    ''' The preview is refreshed before the parameter list is rebuilt. AddParametersAttributes then
    ''' fires Inst_ParaAttr, which refreshes the preview again with the first parameter.
    ''' </summary>
    Private Sub Inst_OpCode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo_InstOpCode.SelectedIndexChanged
        Try
            If Cmd_Port.Text = "Close" Then
                ' SelectedItem holds a boxed Op_Codes value. CByte throws if it is above 255, and
                ' the catch below shows the error.
                Inst.OpCode = CByte(Combo_InstOpCode.SelectedItem)
                Txt_InstCmdString.Text = Inst.GetASCIIStr
                Opcode = True
                AddParametersAttributes(Inst.OpCode)
                Cmd_Send.Enabled = CanSendInst()
            Else
                MsgBox("Port not open.")
                ' With the port closed the opcode is not stored, and Opcode is cleared, so Send
                ' stays blocked.
                Opcode = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Inst_ParaAttr(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo_InstParaAttr.SelectedIndexChanged
        Try
            If Cmd_Port.Text = "Close" Then
                ' Takes either a Parameters_Attributes or an IO_SubCommands value, depending on
                ' what AddParametersAttributes put in the list.
                Inst.PayloadCmd = CByte(Combo_InstParaAttr.SelectedItem)

                If Cmd_Port.Text = "Close" Then
                    Txt_InstCmdString.Text = Inst.GetASCIIStr
                    Cmd_Send.Enabled = CanSendInst()
                Else
                    MsgBox("Port not open.")
                End If
            Else
                MsgBox("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub Inst_Address(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_InstAddress.TextChanged
        Try
            If Cmd_Port.Text = "Close" Then
                ' Addresses must be exactly 4 characters. Any other length disables Send until a
                ' new address is entered, and leaves Inst.ToNode as it was.
                If (Txt_InstAddress.Text.Length <> 4) Then
                    NodeIdSelected = False
                    Cmd_Send.Enabled = False
                    Exit Sub
                End If
                Inst.ToNode = Txt_InstAddress.Text
                Txt_InstCmdString.Text = Inst.GetASCIIStr
                NodeIdSelected = True
                Cmd_Send.Enabled = CanSendInst()
            Else
                ' Entering an address while the port is closed is undone at once.
                Txt_InstAddress.Text = ""
                MsgBox("Port not open.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the address handler, this one only warns when the port is closed and then goes on to
    ''' update Inst.
    ''' </summary>
    Private Sub Inst_OpRef(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_InstOpRef.TextChanged
        Try
            If Cmd_Port.Text = "Open" Then
                MsgBox("Port not open.")
            End If

            ' OpRef must be exactly two characters. Any other length leaves Inst.OpRef and the
            ' preview unchanged, and does not change whether Send is enabled.
            If Txt_InstOpRef.Text.Length <> 2 Then
                Exit Sub
            End If
            Inst.OpRef = Txt_InstOpRef.Text
            Txt_InstCmdString.Text = Inst.GetASCIIStr
            Cmd_Send.Enabled = CanSendInst()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The payload is taken at any length, empty included, and copied into Inst as typed.
    ''' </summary>
    Private Sub Inst_Payload(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txt_InstPayload.TextChanged
        Try
            If Cmd_Port.Text = "Open" Then
                MsgBox("Port not open.")
            End If

            Inst.Payload = Txt_InstPayload.Text
            Txt_InstCmdString.Text = Inst.GetASCIIStr
            Cmd_Send.Enabled = CanSendInst()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only a notification is raised when the port is closed. The send still goes ahead, and a "was
    ''' sent" line follows.
    ''' </summary>
    Private Sub Inst_Send(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Send.Click
        If Cmd_Port.Text = "Open" Then
            UpdateControls("Message attempted, but no port was open.")
        End If

        Txt_InstCmdString.Text = Inst.GetASCIIStr
        ' Clears the response panel so that an older reply isn't read as the answer to this
        ' instruction.
        Resp_Clear(Me, e)
        ' Sends the preview text, which was just rebuilt from Inst, so the two always match.
        Node.SendMessage(Txt_InstCmdString.Text)
        UpdateControls("New message (" & Inst.OpCode.ToString & ") was sent.")
    End Sub

    ''' <summary>
    ''' The node may raise this event on a thread other than the UI thread. BeginInvoke queues
    ''' NewInstruction there without waiting, and a direct call is made when already on the UI
    ''' thread.
    ''' </summary>
    Private Sub NewInstructionHandle(ByRef Str As String, ByVal ClockTicks As Long) Handles Node.NewInstruction
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Callback(AddressOf NewInstruction), New Object() {Str, ClockTicks})
        Else
            Me.NewInstruction(Str, ClockTicks)
        End If
    End Sub

    ''' <summary>
    ''' Only logs a line. The instruction text and tick count are not shown.
    ''' </summary>
    Private Sub NewInstruction(ByRef Str As Object, ByVal ClockTicks As Long)
        Try
            UpdateControls("New Instruction was sent.")
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Manual Response"

    Private Sub Resp_Clear(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Clear.Click
        Txt_RespAddress.Text = ""
        Txt_RespCmdString.Text = ""
        Txt_RespOpCode.Text = ""
        Txt_RespOpRef.Text = ""
        Txt_RespParaAttr.Text = ""
        Txt_RespPayload.Text = ""
        Txt_RespRet.Text = ""
    End Sub

    ''' <summary>
    ''' Follows the same marshalling pattern as NewInstructionHandle. The response object goes in
    ''' the Object array as O.
    ''' </summary>
    Private Sub ResponseHandle(ByRef R As ProtocolPackets.Response, ByVal clockticks As Long) Handles Node.NewResponse
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Callback(AddressOf UpdateResponseControls), New Object() {R, clockticks})
        Else
            Me.UpdateResponseControls(R, clockticks)
        End If
    End Sub

    ''' <summary>
    ''' R is typed Object, so R.copy and the other members are bound late, at run time.
    ''' </summary>
    Private Sub UpdateResponseControls(ByRef R As Object, ByVal clockticks As Long)
        Resp = R.copy ' must do because you are disconnected from calling thread
        Try
            Txt_RespCmdString.Text = Resp.GetASCIIStr
            Txt_RespAddress.Text = Resp.FrmNode
            Txt_RespOpCode.Text = Resp.OpCode.ToString
            Txt_RespOpRef.Text = Resp.OpRef
            Txt_RespPayload.Text = Resp.Payload
            Txt_RespRet.Text = Resp.returnCode.ToString

            ' RC_OK, RC_OKRET and Error_Deferred count as success. Any other return code is logged
            ' together with its name.
            If Resp.returnCode <> ProtocolPackets.return_Codes.RC_OK And Resp.returnCode <> ProtocolPackets.return_Codes.RC_OKRET And Resp.returnCode <> ProtocolPackets.return_Codes.Error_Deferred Then
                UpdateControls("New Response (" & Resp.OpCode.ToString & ") Message, error code (" & Resp.returnCode.ToString & ")")
            Else
                UpdateControls("New Response (" & Resp.OpCode.ToString & ") Message.")
            End If

            ' A CMD_LOCALE reply names the local node. Its FrmNode becomes the node's id and the
            ' form title.
            If Resp.OpCode = ProtocolPackets.Op_Codes.CMD_LOCALE Then
                Node.NodeId = Resp.FrmNode
                Txt_CurrentNodeID.Text = Node.NodeId
                ' The ESN is the first eight payload characters with their byte pairs reversed.
                ' For example, a payload starting "A1B2C3D4" shows "D4C3B2A1". A payload shorter
                ' than eight characters makes Substring throw, and the catch shows it after the
                ' fields above are already filled.
                Txt_CurrentESN.Text = Resp.Payload.Substring(6, 2) & Resp.Payload.Substring(4, 2) & Resp.Payload.Substring(2, 2) & Resp.Payload.Substring(0, 2)
                Me.Text = "Node Id: " & Node.NodeId
            End If

            ' A GET of PAR_LH returns the node id as the whole payload, which then replaces the
            ' current id.
            If (Resp.PayloadCmd = ProtocolPackets.Parameters_Attributes.PAR_LH) And (Resp.OpCode = Op_Codes.CMD_GET) Then
                Node.NodeId = Resp.Payload
                Txt_CurrentNodeID.Text = Node.NodeId
                Me.Text = "Node Id: " & Node.NodeId
            End If

            ' This would repeat the CMD_LOCALE query, but StartupRoutine has already cleared
            ' Startup after the first send.
            If Startup Then StartupRoutine()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same UI-thread marshalling pattern as ResponseHandle, this time for diagnostics.
    ''' </summary>
    Private Sub DiagHandle(ByRef D As ProtocolPackets.Diagnostics, ByVal clockticks As Long) Handles Node.NewDiagnostic
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Callback(AddressOf UpdateDiagnosticControls), New Object() {D, clockticks})
        Else
            Me.UpdateDiagnosticControls(D, clockticks)
        End If
    End Sub

    ''' <summary>
    ''' Works on a copy, as UpdateResponseControls does. There is no try block here, so an exception
    ''' goes back to the caller.
    ''' </summary>
    Private Sub UpdateDiagnosticControls(ByRef D As Object, ByVal clockticks As Long)
        Diag = D.copy
        Txt_DiagCmdStr.Text = Diag.GetASCIIStr
        Txt_DiagSystem.Text = Diag.System
        Txt_DiagValue.Text = Diag.GetErrorMsg
        UpdateControls("New Diagnostic Message." & Diag.GetASCIIStr)
    End Sub

    ''' <summary>
    ''' Sensor messages are marshalled the same way, but UpdateSensorControls only logs that one
    ''' arrived.
    ''' </summary>
    Private Sub SensorHandle(ByRef S As ProtocolPackets.SensorData, ByVal clockticks As Long) Handles Node.NewSensorMessage
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Callback(AddressOf UpdateSensorControls), New Object() {S, clockticks})
        Else
            Me.UpdateSensorControls(S, clockticks)
        End If
    End Sub

    Private Sub UpdateSensorControls(ByRef S As Object, ByVal clockticks As Long)
        UpdateControls("New sensor format message.")
    End Sub

#End Region

#Region "Serial Data"

    ''' <summary>
    ''' Sends the typed text in ASCII mode, then puts the node back into the binary mode that
    ''' instruction traffic uses.
    ''' </summary>
    Private Sub Serial_Send(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_SerialSEnd.Click
        Try
            Node.AsciiorBinaryComm = "ASCII"
            Node.SendMessage(Txt_SerialData.Text)
            Node.AsciiorBinaryComm = "Binary"
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub SerialClear(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_SerialClear.Click
        Txt_SerialData.Text = ""
    End Sub

#End Region

End Class

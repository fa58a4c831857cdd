Imports System.IO
Imports System.Linq
Imports System.Text
Imports ProtocolPackets
Imports Xunit

<Collection("serial")>
Public Class FieldNodeWindowTests
    ''' <summary>Opens a field-node window from the menu and opens its port on the device.</summary>
    Private Shared Function OpenField(ByVal Main As DM2200MainApplication, ByVal Device As SerialDevice, ByVal Port As Integer) As BridgeFrm
        Main.MenuBridge.PerformClick()
        ' The newest field window is the last BridgeFrm among the MDI children, so this also works
        ' when earlier field windows are still open.
        Dim Field As BridgeFrm = Main.MdiChildren.OfType(Of BridgeFrm).Last()
        Field.Txt_PortNumber.Text = CStr(Port)
        Field.Cmd_Port.PerformClick()
        ' The caption turns to "Close" only after the port has opened, so callers can rely on an
        ' open port before they talk to the device.
        Assert.Equal("Close", Field.Cmd_Port.Text)
        Return Field
    End Function

    <Fact>
    Public Sub OpeningThePortAsksForTheLocaleAndTheReplyShowsTheNode()
        Using Device As New SerialDevice(61), Main As DM2200MainApplication = OpenMain()
            Dim Field As BridgeFrm = OpenField(Main, Device, 61)
            ' Opening the port sends the locale request, which Converse checks and then answers.
            ' The reply's bytes 12 34 56 78 come out reversed as ESN 78563412. Its 0005 fills the
            ' node id box and the window title.
            Device.Converse(Field.Node.Comm, Frame("0A810000"), Frame("0A8100000512345678"))
            Assert.Equal("0005", Field.Txt_CurrentNodeID.Text)
            Assert.Equal("78563412", Field.Txt_CurrentESN.Text)
            Assert.Equal("Node Id: 0005", Field.Text)
            Assert.Contains("New Instruction was sent.", Field.Txt_Notify.Text)

            ' A second click on the port button closes the port and sets the caption back to
            ' "Open".
            Field.Cmd_Port.PerformClick()
            Assert.Equal("Open", Field.Cmd_Port.Text)
            Assert.False(Field.Node.CommIsOpen())
        End Using
    End Sub

    <Fact>
    Public Sub ManualInstructionFollowsTheBoxesAndSendPutsItOnTheWire()
        Using Device As New SerialDevice(62), Main As DM2200MainApplication = OpenMain()
            Dim Field As BridgeFrm = OpenField(Main, Device, 62)
            ' Reads and discards the locale request sent when the port opened, so the next
            ' ReadFrame sees only what Send puts out.
            Device.ReadFrame()
            Field.Combo_InstOpCode.SelectedItem = Op_Codes.CMD_GET
            ' Choosing an opcode refills the parameter combo; for CMD_GET the field window selects
            ' PAR_LH.
            Assert.Equal(Parameters_Attributes.PAR_LH, Field.Combo_InstParaAttr.SelectedItem)
            Field.Txt_InstAddress.Text = "0002"
            Field.Txt_InstOpRef.Text = "05"
            Field.Txt_InstPayload.Text = "0102"
            ' The command string is rebuilt as each box changes, before anything is sent. Here it
            ' is opcode 01, op-ref 05, address 0002, parameter 01 and payload 0102.
            Assert.Equal(Frame("01050002" & "01" & "0102"), Field.Txt_InstCmdString.Text)

            Press(Field.Cmd_Send)
            Assert.Equal(Frame("01050002" & "01" & "0102"), Device.ReadFrame())
            ' New notices go on top: the CMD_GET message comes before the older notice from
            ' opening the port.
            Assert.StartsWith("New message (CMD_GET) was sent." & vbCrLf & "New Instruction was sent.", Field.Txt_Notify.Text)

            ' The parameter list follows the opcode: IO lists the IO sub-commands.
            Field.Combo_InstOpCode.SelectedItem = Op_Codes.CMD_IO
            Assert.Equal(IO_SubCommands.Write_OutputDiscrete_High, Field.Combo_InstParaAttr.SelectedItem)
            ' Only the opcode byte (0B) and the parameter byte (30) change. The op-ref, address
            ' and payload typed earlier are kept.
            Assert.Equal(Frame("0B050002" & "30" & "0102"), Field.Txt_InstCmdString.Text)

            ' The serial tab sends the typed text as it is.
            Field.Txt_SerialData.Text = "hello"
            Press(Field.Cmd_SerialSEnd)
            ' Read(5) takes exactly five bytes, and they match the typed text, so the serial tab
            ' adds no framing.
            Assert.Equal("hello", Encoding.ASCII.GetString(Device.Read(5)))

            ' An address cut to another length keeps Send off until a new address is entered.
            Field.Txt_InstAddress.Text = "000"
            Field.Txt_InstPayload.Text = "01"
            ' Once the address is no longer four characters, Send stays disabled even when another
            ' box changes.
            Assert.False(Field.Cmd_Send.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub FramesFromTheNodeFillTheirTabsAndNoticesAndAreLogged()
        ' The temp file is deleted in Finally, so a failed run leaves no file behind.
        Dim LogPath As String = Path.GetTempFileName()
        Try
            Using Device As New SerialDevice(63), Main As DM2200MainApplication = OpenMain()
                ' The log is opened before the node's logging is switched on, so its messages have
                ' a file to go to.
                OpenLog(Main, LogPath)
                Dim Field As BridgeFrm = OpenField(Main, Device, 63)
                ' Discards the locale request from opening the port, which this test does not
                ' answer.
                Device.ReadFrame()
                Field.Cmd_MsgLogOn.PerformClick()
                Assert.True(Field.Node.LogMessages)

                ' Answer delivers a response frame and expects nothing back. It fills the response
                ' tab with return code RC_ECMD and address 0002, and a notice names both the
                ' opcode and the error code.
                Device.Answer(Field.Node.Comm, Frame("01060500" & "02" & "01"))
                Assert.Equal("RC_ECMD", Field.Txt_RespRet.Text)
                Assert.Equal("0002", Field.Txt_RespAddress.Text)
                Assert.StartsWith("New Response (CMD_GET) Message, error code (RC_ECMD)", Field.Txt_Notify.Text)

                Device.Answer(Field.Node.Comm, Frame("FD021000"))
                Assert.Equal("Fatal_Err", Field.Txt_DiagSystem.Text)
                Assert.Equal("Fatal Error:Net Busy", Field.Txt_DiagValue.Text)

                Device.Answer(Field.Node.Comm, Frame("FE0000123456780A1F"))
                Assert.StartsWith("New sensor format message.", Field.Txt_Notify.Text)

                ' This frame is one byte longer than the diagnostic frame above, so it is not
                ' decoded: it is echoed as it is into the notices and logged as Invalid.
                Device.Answer(Field.Node.Comm, Frame("FD02100000"))
                Assert.StartsWith(Frame("FD02100000"), Field.Txt_Notify.Text)

                ' The log is closed from the menu before it is read back. Each kind of frame the
                ' node received must appear there with its category between commas.
                Main.Mnu_CloseLog.PerformClick()
                Dim Logged As String = File.ReadAllText(LogPath)
                Assert.Contains(",Response,", Logged)
                Assert.Contains(",Diagnostic,", Logged)
                Assert.Contains(",Sensor,", Logged)
                Assert.Contains(",Invalid,", Logged)
            End Using
        Finally
            File.Delete(LogPath)
        End Try
    End Sub
End Class

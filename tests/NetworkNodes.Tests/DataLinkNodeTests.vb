Imports System.IO
Imports System.IO.Ports
Imports NetworkNodes
Imports ProtocolPackets
Imports Xunit

''' <summary>
''' Sharing the "serial" collection with BaseStationTests keeps these tests from running alongside
''' the station tests.
''' </summary>
<Collection("serial")>
Public Class DataLinkNodeTests
    <Fact>
    Public Sub SentInstructionRaisesNewInstructionAndReachesTheDevice()
        Using Device As New SerialDevice(41)
            Dim Node As New DataLinkNode
            Dim Sent As New List(Of String)
            AddHandler Node.NewInstruction, Sub(ByRef Str As String, ClockTicks As Long) Sent.Add(Str)
            ' The mode is set before OpenComm. SendMessage takes an already framed string, the
            ' same one Frame("0A810000") produces.
            Node.AsciiorBinaryComm = "Binary"
            Node.OpenComm(41, 19200, 8, Parity.None, StopBits.One)
            Try
                Node.SendMessage("00040A81000004")
                Assert.Equal("00040A81000004", Device.ReadFrame())
                Assert.Equal({"00040A81000004"}, Sent)
                Assert.True(Node.CommIsOpen())
            Finally
                Node.CloseComm()
            End Try
            ' This is checked after Finally, so CommIsOpen must turn False once CloseComm has run.
            Assert.False(Node.CommIsOpen())
        End Using
    End Sub

    <Fact>
    Public Sub EachFrameRaisesTheEventOfItsKindAndIsLogged()
        Dim LogPath As String = Path.GetTempFileName()
        Using Device As New SerialDevice(42)
            Dim Node As New DataLinkNode
            Dim Seen As New List(Of String)
            AddHandler Node.NewResponse, Sub(ByRef R As Response, T As Long) Seen.Add("Response " & R.FrmNode & " " & R.Payload)
            AddHandler Node.NewOutput, Sub(ByRef O As MessageOutput, T As Long) Seen.Add("Output " & O.type.ToString() & " " & O.Status)
            AddHandler Node.NewSensorMessage, Sub(ByRef S As SensorData, T As Long) Seen.Add("Sensor " & S.ESN)
            AddHandler Node.NewDiagnostic, Sub(ByRef D As Diagnostics, T As Long) Seen.Add("Diagnostic " & D.GetErrorMsg())
            AddHandler Node.InvalidMessage, Sub(Str As String) Seen.Add("Invalid " & Str)
            Node.Log = New Dataloggers.LogFile(LogPath)
            Node.LogMessages = True
            Node.NodeId = "0005"
            ' The fifth frame is the fourth's body plus one byte, and the asserts expect it raised
            ' as InvalidMessage.
            Dim Frames As String() = {SerialDevice.Frame("0A81000005" & "12345678"), SerialDevice.Frame("FF0A0012ABCD"), SerialDevice.Frame("FE0000123456780A1F"), SerialDevice.Frame("FD021000"), SerialDevice.Frame("FD02100000")}
            Node.OpenComm(42, 19200, 8, Parity.None, StopBits.One)
            Try
                Node.SendMessage("00040A81000004")
                Device.ReadFrame()
                ' All five frames go out in one write, so the framer must split them by their
                ' length bytes, the same way Answer counts them.
                Device.Answer(Node.Comm, String.Join("", Frames))
                ' The sensor ESN is expected as 78563412 from the bytes 12 34 56 78, so the test
                ' pins the byte order reversed.
                Assert.Equal({"Response 0005 12345678", "Output MSG_ST 0012ABCD", "Sensor 78563412", "Diagnostic Fatal Error:Net Busy", "Invalid " & Frames(4)}, Seen)

                Node.LogMessages = False
                Node.SendMessage("00040A81000004")
                Device.ReadFrame()
            Finally
                Node.CloseComm()
                Node.Log.Close()
            End Try
            ' The log is closed in Finally before the file is read. The six lines are the
            ' instruction and the five incoming frames; the second send, made after LogMessages is
            ' turned off, adds none.
            Dim Lines As String() = File.ReadAllLines(LogPath)
            File.Delete(LogPath)
            Assert.Equal(6, Lines.Length)
            Assert.EndsWith(",Instruction,0005,00040A81000004", Lines(0))
            Assert.EndsWith(",Response,0005," & Frames(0), Lines(1))
            Assert.EndsWith(",Invalid,0005," & Frames(4), Lines(5))
        End Using
    End Sub
End Class

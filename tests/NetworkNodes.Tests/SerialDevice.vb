Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Windows.Forms
Imports ProtocolPackets

''' <summary>
''' A stubs/serial pty pair linked as COM&lt;n&gt; in the working folder, with its device end open.
''' What is written there reaches the framer through its port's DataReceived thread.
''' </summary>
Public NotInheritable Class SerialDevice
    Implements IDisposable

    Public ReadOnly Device As System.IO.Ports.SerialPort
    Private ReadOnly SocatPid As Integer
    Private ReadOnly Link As String

    Public Sub New(ByVal Port As Integer)
        Dim Dir As String = Directory.GetCurrentDirectory()
        Dim Root As String = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(Root, "stubs/serial/start.sh"))
            Root = Path.GetDirectoryName(Root.TrimEnd("/"c))
        End While
        Dim Start As New ProcessStartInfo("bash", """" & Path.Combine(Root, "stubs/serial/start.sh") & """ " & Port & " """ & Dir & """")
        Start.RedirectStandardOutput = True
        Start.UseShellExecute = False
        Using P As Process = Process.Start(Start)
            Dim Output As String = P.StandardOutput.ReadToEnd()
            P.WaitForExit()
            SocatPid = Integer.Parse(Regex.Match(Output, "socat pid: (\d+)").Groups(1).Value)
        End Using
        Link = Path.Combine(Dir, "COM" & Port)
        Device = New System.IO.Ports.SerialPort(Link & ".device", 19200)
        Device.ReadTimeout = 3000
        Device.Open()
    End Sub

    ''' <summary>A frame around the body: 00, the body's length in bytes, the body, 04.</summary>
    Public Shared Function Frame(ByVal Body As String) As String
        Return "00" & (Body.Length \ 2).ToString("X2") & Body & "04"
    End Function

    ''' <summary>Reads one frame (00, length, …, 04) that the program sent, as hex.</summary>
    Public Function ReadFrame() As String
        Dim Head As Byte() = Read(2)
        Dim Rest As Byte() = Read(Head(1) + 1)
        Return BitConverter.ToString(Head).Replace("-", "") & BitConverter.ToString(Rest).Replace("-", "")
    End Function

    ''' <summary>Reads what the program sent; the windows' message loop runs while it waits.</summary>
    Public Function Read(ByVal Count As Integer) As Byte()
        Pump(Function() Device.BytesToRead >= Count)
        Dim Buffer(Count - 1) As Byte
        Dim Got As Integer = 0
        While Got < Count
            Got += Device.Read(Buffer, Got, Count - Got)
        End While
        Return Buffer
    End Function

    ''' <summary>
    ''' Writes the hex frames on the device end and waits until the framer has handed each of them
    ''' on (the program's handlers run before this one), then lets the windows show them.
    ''' </summary>
    Public Sub Answer(ByVal Framer As VersaMeshFramer, ByVal Hex As String)
        Dim Bytes(Hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To Bytes.Length - 1
            Bytes(i) = Convert.ToByte(Hex.Substring(i * 2, 2), 16)
        Next
        Dim Frames As Integer = 0
        Dim Start As Integer = 0
        While Start < Bytes.Length
            Frames += 1
            Start += Bytes(Start + 1) + 3
        End While
        Dim HandedOn As Integer = 0
        Dim Count As VersaMeshFramer.DataAvaliableHandler = Sub(Str, ClockTick) Interlocked.Increment(HandedOn)
        AddHandler Framer.DataAvaliable, Count
        Device.Write(Bytes, 0, Bytes.Length)
        Pump(Function() HandedOn = Frames)
        RemoveHandler Framer.DataAvaliable, Count
    End Sub

    ''' <summary>Checks each frame the program sends and answers it with the reply that follows it.</summary>
    Public Sub Converse(ByVal Framer As VersaMeshFramer, ByVal ParamArray SentAndReplies As String())
        For i As Integer = 0 To SentAndReplies.Length - 1 Step 2
            Xunit.Assert.Equal(SentAndReplies(i), ReadFrame())
            Answer(Framer, SentAndReplies(i + 1))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Device.Close()
        Try
            Process.GetProcessById(SocatPid).Kill()
        Catch ex As ArgumentException
        End Try
        File.Delete(Link)
        File.Delete(Link & ".device")
    End Sub
End Class

''' <summary>Records macro callbacks and waits for them.</summary>
Public Class Callbacks
    Public ReadOnly Calls As New List(Of String)

    Public Sub Record(ByVal MacroDesc As String, ByVal Is_Successful As Boolean)
        SyncLock Calls
            Calls.Add(MacroDesc & ":" & Is_Successful)
        End SyncLock
    End Sub

    Public Function WaitFor(ByVal Count As Integer) As List(Of String)
        Dim i As Integer = 0
        While i < 1000 AndAlso Calls.Count < Count
            Thread.Sleep(10)
            i += 1
        End While
        SyncLock Calls
            Return New List(Of String)(Calls)
        End SyncLock
    End Function
End Class

Public Module Stations
    ''' <summary>
    ''' Runs the message loop (the windows post what they show to it) until the condition holds,
    ''' five seconds at most, and once more after.
    ''' </summary>
    Sub Pump(ByVal Condition As Func(Of Boolean))
        For i As Integer = 1 To 500
            If Condition() Then Exit For
            Application.DoEvents()
            Thread.Sleep(10)
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>Cuts a running time-out of the station short instead of waiting for it.</summary>
    Public Sub Shorten(ByVal Station As NetworkNodes.BaseStation, ByVal TimerName As String)
        CType(GetType(NetworkNodes.BaseStation).GetProperty(TimerName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Station), System.Timers.Timer).Interval = 50
    End Sub
End Module

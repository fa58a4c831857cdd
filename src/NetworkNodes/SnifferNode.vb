Imports ProtocolPackets
''' <summary>
''' Listens to a sniffer port: each "[" line it hears is raised as NewPacket with the seconds since
''' GlobalStartClick.
''' </summary>
Public Class SnifferNode
    Public WithEvents Comm As New GenesisRFFramer
    Public Log As Dataloggers.LogFile
    Public LogMessages As Boolean
    Public GlobalStartClick As Long

    Public Event NewPacket(ByVal str As String, ByVal TimeFromStart As Double)

    Public Sub New()
        Comm.TimeStampEnabled = True
    End Sub

    Private Sub CommDataAvaliable(ByVal str As String, ByVal ClockTick As Long) Handles Comm.DataAvaliable
        If LogMessages AndAlso Log.LogFileAvaliable Then
            Log.WriteData("Sniffer", "", str)
        End If
        ' HighResClock ticks are 100 ns, so 10,000,000 make a second.
        RaiseEvent NewPacket(str, (ClockTick - GlobalStartClick) / 10000000.0)
    End Sub
End Class

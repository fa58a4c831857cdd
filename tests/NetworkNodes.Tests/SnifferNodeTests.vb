Imports System.IO.Ports
Imports NetworkNodes
Imports Xunit

''' <summary>
''' The "serial" collection makes xUnit run these tests one after another, so no two of them use the
''' serial devices at the same time.
''' </summary>
<Collection("serial")>
Public Class SnifferNodeTests
    <Fact>
    Public Sub BracketLineComesOutWithTheSecondsSinceStart()
        Using Device As New SerialDevice(59)
            Dim Node As New SnifferNode
            ' The start mark is set 20,000,000 clock ticks in the past. The range check below only
            ' passes if the node turns that offset into at least two seconds, so the test checks
            ' the tick-to-second scale as well as the packet itself.
            Node.GlobalStartClick = RTools.Util.HighResClock.NowTicks - 20000000
            Dim Packets As New List(Of String)
            Dim Times As New List(Of Double)
            AddHandler Node.NewPacket, Sub(Str As String, TimeFromStart As Double)
                                           Packets.Add(Str)
                                           Times.Add(TimeFromStart)
                                       End Sub
            Node.Comm.Open(59, 9600, 8, Parity.None, StopBits.One)
            Try
                Device.Device.Write("[0012 06 1F]" & vbLf)
                Pump(Function() Packets.Count = 1)
                Assert.Equal({"[0012 06 1F]"}, Packets)
                Assert.InRange(Times(0), 2.0, 10.0)
            Finally
                ' The port is closed in Finally so that a failed assertion still frees it for the
                ' next test.
                Node.Comm.Close()
            End Try
        End Using
    End Sub
End Class

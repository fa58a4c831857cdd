' Shows packets captured by a SnifferNode in a fixed-size window and lets the user open or close
' its serial port and switch message logging. Each NewPacket event is passed to the UI thread,
' labelled by the packet-type code at characters 12–13, and added to the top of the message box.
' The PortLockUpFix timer acts as a watchdog: each packet restarts it, so it ticks only after a
' quiet interval, and each tick closes and reopens the port and counts a timeout.
Imports NetworkNodes
Imports ProtocolPackets
Public Class SnifferFrm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' WithEvents lets SnifferHandle subscribe to NewPacket; Comm is the serial link and Log with
    ''' LogMessages controls logging.
    ''' </summary>
    Public WithEvents Node As SnifferNode

    Private inst As New Instruction

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'set up initial gui
        Cmd_Port.Text = "Open"
        Txt_Timeouts.Text = 0
        Cmd_MsgLogOn.Text = "Log Messages"

        ' Logging starts off to match the "Log Messages" button label.
        Node.LogMessages = False

    End Sub

    Private Sub Frame_lock(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Any resize is undone, keeping the form at 352 by 408.
        Me.Width = 352
        Me.Height = 408
    End Sub

    Private Sub Form1_UnLoad(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Node.Comm.IsOpen() Then
            Node.Comm.Close()
        End If
    End Sub

    Private Sub Cmd_Port_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Port.Click
        Try
            ' The button's label serves as the port's open or closed state.
            If Cmd_Port.Text = "Open" Then
                ' The label is changed before opening; the inner Catch restores "Open" if the port
                ' fails to open.
                Cmd_Port.Text = "Close"
                Try
                    ' Port settings are 9600 baud, 8 data bits, no parity, one stop bit;
                    ' non-numeric port text throws and is caught below.
                    Node.Comm.Open(CShort(Txt_PortNumber.Text), 9600, 8, System.IO.Ports.Parity.None, System.IO.Ports.StopBits.One)
                    Node.Comm.AsciiorBinary = DataOptions.HexDec

                Catch ex As Exception
                    Cmd_Port.Text = "Open"
                    System.Windows.Forms.MessageBox.Show(ex.ToString)
                End Try

            Else
                ' The lock-up timer would reopen the port; the first packet after Open starts it again.
                PortLockUpFix.Enabled = False
                Node.Comm.Close()
                Cmd_Port.Text = "Open"
                Txt_PortNumber.ReadOnly = False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
    Private Sub Cmd_MsgLogOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_MsgLogOn.Click
        If Cmd_MsgLogOn.Text = "Log Messages" Then
            ' Logging is switched on only when a log file is available.
            If Node.Log.LogFileAvaliable Then
                Cmd_MsgLogOn.Text = "End Logging"
                Node.LogMessages = True
            Else
                System.Windows.Forms.MessageBox.Show("No Log File Open. Go to Log File and Open a File")
            End If
        Else
            Cmd_MsgLogOn.Text = "Log Messages"
            Node.LogMessages = False
        End If
    End Sub
    Private Sub Cmd_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Clear.Click
        Txt_Messages.Text = ""
    End Sub
    Private Sub PortLockUpFix_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PortLockUpFix.Tick

        ' If the port still reports open after Close, the tick gives up until the next one.
        Node.Comm.Close()

        If Node.Comm.IsOpen Then
            Return
        End If

        Try

            ' Open failures are ignored so the next tick can retry.
            Node.Comm.Open(CShort(Txt_PortNumber.Text), 9600, 8, System.IO.Ports.Parity.None, System.IO.Ports.StopBits.One)

        Catch ex As Exception

        End Try

        ' One is counted for each reopen attempt, successful or not.
        Txt_Timeouts.Text += 1

    End Sub
    Delegate Sub Callback(ByVal str As String, ByVal TimeFromStart As Double)
    Private Sub SnifferHandle(ByVal str As String, ByVal TimeFromStart As Double) Handles Node.NewPacket
        ' NewPacket may arrive on a worker thread, and controls may only be touched from the UI
        ' thread.
        If Me.InvokeRequired Then
            ' We're not in the UI thread, so we need to call BeginInvoke
            Dim d As New Callback(AddressOf UpdateSnifferControls)
            Me.BeginInvoke(d, str, TimeFromStart)
        Else
            ' Dont need to call BeginInvoke
            UpdateSnifferControls(str, TimeFromStart)
        End If
    End Sub
    Private Sub UpdateSnifferControls(ByVal str As String, ByVal TimeFromStart As Double)

        ' Turning the timer off and back on at the end restarts its interval, delaying the
        ' watchdog.
        PortLockUpFix.Enabled = False

        Dim TypeTxt As String = "Unknown"

        ' The packet string needs at least 14 characters; codes other than 01–12, such as "13",
        ' keep the "Unknown" label.
        Select Case str.Substring(12, 2)

            Case "01"
                TypeTxt = "Msg Master"
            Case "02"
                TypeTxt = "Msg Trace"
            Case "03"
                TypeTxt = "Msg Trace Ack"
            Case "04"
                TypeTxt = "Msg Cmd"
            Case "05"
                TypeTxt = "Msg New"
            Case "06"
                TypeTxt = "Msg Bind Req"
            Case "07"
                TypeTxt = "Msg Bind"
            Case "08"
                TypeTxt = "Msg BR"
            Case "09"
                TypeTxt = "Msg Alrm"
            Case "10"
                TypeTxt = "Msg ST"
            Case "11"
                TypeTxt = "Msg StAck"
            Case "12"
                TypeTxt = "Msg StNack"

        End Select

        ' Newest lines are at the top, so keeping the first 5000 characters drops the oldest; for
        ' example, 10,050 characters are cut to 5,000.
        If Txt_Messages.Text.Length > 10000 Then
            Txt_Messages.Text = Txt_Messages.Text.Substring(0, 5000)
        End If
        Txt_Messages.Text = CStr(TimeFromStart) + "s-" + TypeTxt + "-" + str + ControlChars.CrLf + Txt_Messages.Text

        PortLockUpFix.Enabled = True

    End Sub

End Class

Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>Drives the program's windows as a user would, and reads what they keep private.</summary>
Friend Module Reach
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ''' <summary>A private field or property (a WithEvents field is a property).</summary>
    Function Member(ByVal Target As Object, ByVal Name As String) As Object
        Dim Field As FieldInfo = Target.GetType().GetField(Name, Flags)
        If Field IsNot Nothing Then Return Field.GetValue(Target)
        Return Target.GetType().GetProperty(Name, Flags).GetValue(Target)
    End Function

    ''' <summary>Calls a private handler, as a click on a text box does.</summary>
    Sub Handle(ByVal Target As Object, ByVal Name As String)
        Target.GetType().GetMethod(Name, Flags).Invoke(Target, New Object() {Target, EventArgs.Empty})
    End Sub

    ''' <summary>Brings the button's tab page to the front, as a user would, and clicks it.</summary>
    Sub Press(ByVal Button As Button)
        Dim C As Control = Button
        While C IsNot Nothing
            If TypeOf C Is TabPage Then CType(C.Parent, TabControl).SelectedTab = CType(C, TabPage)
            If TypeOf C Is TabControl Then C.Visible = True
            C = C.Parent
        End While
        Button.PerformClick()
    End Sub

    ''' <summary>Runs the message loop until the condition holds (calls posted from other threads land here).</summary>
    Sub Pump(ByVal Condition As Func(Of Boolean))
        For i As Integer = 1 To 500
            If Condition() Then Return
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    Function OpenMain() As DM2200MainApplication
        Dim Main As New DM2200MainApplication
        Main.Show()
        Return Main
    End Function

    ''' <summary>Log › Open Log with the file name given to the save dialog.</summary>
    Sub OpenLog(ByVal Main As DM2200MainApplication, ByVal LogPath As String)
        Main.SaveFileDialog1.FileName = LogPath
        Main.GetType().GetMethod("SaveFileDialog1_FileOk", Flags).Invoke(Main, New Object() {Main.SaveFileDialog1, New CancelEventArgs})
    End Sub

    Function Log(ByVal Main As DM2200MainApplication) As Dataloggers.LogFile
        Return CType(Member(Main, "DB"), Dataloggers.LogFile)
    End Function

    Function Frame(ByVal Body As String) As String
        Return SerialDevice.Frame(Body)
    End Function
End Module

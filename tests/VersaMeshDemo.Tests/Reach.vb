Imports System.Linq
Imports System.Reflection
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

    ''' <summary>Clicks a control that has no PerformClick (a text box): the mouse goes down and up on it.</summary>
    Sub Click(ByVal Target As Control)
        For Each Msg As Integer In {&H201, &H202}
            Dim M As Message = Message.Create(Target.Handle, Msg, New IntPtr(If(Msg = &H201, 1, 0)), IntPtr.Zero)
            Target.WindowTarget.OnMessage(M)
        Next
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

    Function OpenMain() As DM2200MainApplication
        Dim Main As New DM2200MainApplication
        Main.Show()
        Return Main
    End Function

    ''' <summary>
    ''' Log › Open Log, typing the file name into the save dialog and pressing Save. The test's file
    ''' may exist already: the question whether to replace it (a message box) is turned off.
    ''' </summary>
    Sub OpenLog(ByVal Main As DM2200MainApplication, ByVal LogPath As String)
        Main.SaveFileDialog1.OverwritePrompt = False
        Dim Answer As New Timer With {.Interval = 100}
        AddHandler Answer.Tick, Sub()
                                    Dim Dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(F) F.Text = "Save As")
                                    If Dialog Is Nothing Then Return
                                    Answer.Stop()
                                    Dim Label As Label = Dialog.Controls.OfType(Of Label).Single(Function(L) L.Text = "File name:")
                                    Dialog.Controls.OfType(Of ComboBox).Single(Function(C) C.Top = Label.Top).Text = LogPath
                                    Dialog.Controls.OfType(Of Button).Single(Function(B) B.Text = "Save").PerformClick()
                                End Sub
        Answer.Start()
        Main.Mnu_OpenLog.PerformClick()
        Answer.Dispose()
    End Sub

    Function Log(ByVal Main As DM2200MainApplication) As Dataloggers.LogFile
        Return CType(Member(Main, "DB"), Dataloggers.LogFile)
    End Function

    Function Frame(ByVal Body As String) As String
        Return SerialDevice.Frame(Body)
    End Function
End Module

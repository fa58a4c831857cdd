''' <summary>
''' The Help › About window: the program's name and version.
''' </summary>
Public Class About

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Lbl_Name.Text = My.Application.Info.ProductName
        Lbl_Version.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

    Private Sub Cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_OK.Click
        Me.Close()
    End Sub

End Class

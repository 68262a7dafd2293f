''' <summary>
''' On load, shows the application title and version on two lines.
''' </summary>
Public Class Form3

    'バージョン情報の表示
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = My.Application.Info.Title & vbCrLf & "バージョン " & My.Application.Info.Version.ToString
    End Sub

End Class

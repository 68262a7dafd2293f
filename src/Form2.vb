''' <summary>
''' Shows the shared PDT folder and session file path for editing. On OK it writes both values back
''' into the appSettings of the config file at myPrg and closes with an OK result.
''' </summary>
Public Class Form2

    '環境設定の表示
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = FolderName
        TextBox2.Text = file1
    End Sub

    'OK ボタン
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim doc As New System.Xml.XmlDocument
        doc.XmlResolver = Nothing
        doc.Load(myPrg)
        Dim node As Xml.XmlNode
        ' Only existing add entries with these two keys change; other keys stay as they were, and
        ' no missing key is added.
        For Each node In doc.Item("configuration").Item("appSettings")
            If node.Name = "add" Then
                Select Case node.Attributes.GetNamedItem("key").Value
                    Case "PDT Folder"
                        node.Attributes.GetNamedItem("value").Value = TextBox1.Text
                    Case "File Address"
                        node.Attributes.GetNamedItem("value").Value = TextBox2.Text
                End Select
            End If
        Next
        doc.Save(myPrg)

        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class

''' <summary>
''' 設定画面。setting.ini を表示して編集し、書き戻す。変更は次回の起動時に Form1_Load が読み込む。
''' </summary>
Public Class Form2

    ''' <summary>
    ''' The path is built from the exe's folder rather than the working directory, so Form2 and
    ''' Form1_Load reach the same setting.ini.
    ''' </summary>
    Private Function IniPath() As String
        Return My.Application.Info.DirectoryPath & "\setting.ini"
    End Function

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If System.IO.File.Exists(IniPath()) Then
            ' The system default encoding is used both here and when saving, so Japanese text
            ' round-trips unchanged. If the file is missing, the box stays empty and Save creates
            ' the file.
            TextBoxSetting.Text = System.IO.File.ReadAllText(IniPath(), System.Text.Encoding.Default)
        End If
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' The whole file is replaced with the box's text, and nothing is checked before writing.
        System.IO.File.WriteAllText(IniPath(), TextBoxSetting.Text, System.Text.Encoding.Default)
        Me.Close()
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
End Class

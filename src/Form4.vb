''' <summary>
''' メニューを開くための小さな窓。ホットキーの時は Form1 がこの窓をアクティブにしてからメニューを開く。
''' </summary>
Public Class Form4

    ''' <summary>
    ''' The values come from Module1, so Form1_Load must fill them before this form loads. TOUKA is
    ''' a percentage, so 50 gives opacity 0.5.
    ''' </summary>
    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '透過度
        Me.Opacity = xTOUKA / 100
        '一番上に置くか
        Me.TopMost = (xMADOTOP = 1)
        '少しだけ表示するか
        If xMADOSYO = 1 Then
            ' A 4-pixel strip keeps the window clickable while almost hidden.
            Me.Height = 4
        End If
    End Sub

    Private Sub Form4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        Form1.FileContextMenuStrip2.Show(Cursor.Position)
    End Sub
End Class

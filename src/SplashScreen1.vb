''' <summary>
''' 起動時のタイトル表示。約 2 秒で自動的に閉じる。
''' </summary>
Public NotInheritable Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ApplicationTitle.Text = My.Application.Info.Title
        Version.Text = String.Format("バージョン {0}", My.Application.Info.Version.ToString)
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping first keeps a second tick from running Close again while the form is closing.
        Timer1.Stop()
        Me.Close()
    End Sub
End Class

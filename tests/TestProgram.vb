''' <summary>
''' テストから、プログラムが起動する時と同じ順でフォームを動かすための手順
''' </summary>
Module TestProgram

    ''' <summary>exe の横のフォルダやファイルのパス（プログラムと同じく "\" でつなぐ）</summary>
    Function Beside(ByVal name As String) As String
        Return Application.StartupPath & "\" & name
    End Function

    ''' <summary>空のフォルダを exe の横に作り直す</summary>
    Function Fresh(ByVal name As String) As String
        Dim folder As String = Path.Combine(Application.StartupPath, name)
        ' The recursive delete clears anything an earlier test left behind.
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>ファイルを作り、更新日を daysAgo 日前にする</summary>
    Function Touch(ByVal file As String, Optional ByVal daysAgo As Integer = 0, Optional ByVal text As String = "x") As String
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, text)
        ' The date is set after writing, because writing changes it. With daysAgo 10, the date
        ' becomes now minus 10 days.
        IO.File.SetLastWriteTime(file, DateTime.Now.AddDays(-daysAgo))
        Return file
    End Function

    ''' <summary>setting.ini を書いて（先に書いたキーが優先）、Form1 を起動し直す</summary>
    Function Start(ByVal ParamArray settings() As String) As Form1
        ' Earlier keys win, so TITLE=0 at the end is only a default. Start("TITLE=1") writes
        ' TITLE=1, then TITLE=0, and the value 1 is used.
        IO.File.WriteAllLines(Path.Combine(Application.StartupPath, "setting.ini"), {"[FILESORT]"}.Concat(settings).Concat({"TITLE=0"}))
        Return Reload()
    End Function

    ''' <summary>今の Form1 を閉じ、新しい Form1 を表示して Form1_Load を走らせる</summary>
    Function Reload() As Form1
        ' The menu is closed first so it does not stay open once its form is gone.
        My.Forms.Form1.FileContextMenuStrip2.Close()
        My.Forms.Form1.Close()
        ' Assigning Nothing to a My.Forms entry disposes it, so the next access creates a new
        ' form.
        My.Forms.Form1 = Nothing
        ' Form4 is reset too, so its Load runs again and reads the new opacity settings.
        My.Forms.Form4 = Nothing
        ' Showing the new Form1 runs Form1_Load, which reads setting.ini and fills Module1.
        My.Forms.Form1.Show()
        Return My.Forms.Form1
    End Function

    ''' <summary>トレイのメニューを開き、表示名 text の項目を返す</summary>
    Function OpenMenu(ByVal f As Form1, ByVal text As String) As ToolStripMenuItem
        f.FileContextMenuStrip2.Show(Cursor.Position)
        ' First throws if no item has that caption.
        Return Find(f.FileContextMenuStrip2.Items, text)
    End Function

    Function Find(ByVal items As ToolStripItemCollection, ByVal text As String) As ToolStripMenuItem
        ' Captions are matched whole, including "&" marks, as in "設定(&S)".
        Return items.OfType(Of ToolStripMenuItem)().First(Function(i) i.Text = text)
    End Function

    ''' <summary>target の Private や Protected のメソッドを呼ぶ（マウス操作の代わり）</summary>
    Sub CallPrivate(ByVal target As Object, ByVal method As String, ByVal ParamArray args() As Object)
        ' GetMethod searches only non-public instance methods by name, so public methods are not
        ' found.
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Sub

    ''' <summary>マウスが項目の上に止まった時と同じく、フォルダの中身を作ってサブメニューを開く</summary>
    Sub Hover(ByVal item As ToolStripMenuItem)
        ' The hover runs first so the drop-down opens on the items it builds.
        CallPrivate(item, "OnMouseHover", EventArgs.Empty)
        item.ShowDropDown()
    End Sub

    ''' <summary>項目の MouseUp を受ける MenuItem_Click を呼ぶ（Mono はサブメニューのある項目では MouseUp を起こさない）</summary>
    Sub Click(ByVal f As Form1, ByVal item As ToolStripMenuItem, ByVal button As MouseButtons)
        ' The item is passed as sender, with a single click at 0, 0.
        CallPrivate(f.FileContextMenuStrip2, "MenuItem_Click", item, New MouseEventArgs(button, 1, 0, 0, 0))
    End Sub

    ''' <summary>action が開くメッセージ ボックスに answer で答える</summary>
    Sub Answer(ByVal answer As DialogResult, ByVal action As Action)
        ' The timer ticks on the UI thread inside the message box's own message loop, so it can
        ' answer while action is blocked.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' The first modal open form is taken to be the box.
                               Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(b) b.Modal)
                               ' Setting DialogResult on a modal form closes it and returns that
                               ' value to the caller.
                               If box IsNot Nothing Then box.DialogResult = answer
                           End Sub
        t.Start()
        action()
        ' Disposed once action returns, so a later modal form is not answered by it.
        t.Dispose()
    End Sub
End Module

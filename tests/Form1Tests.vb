''' <summary>
''' Drives Form1 the way a real start does, through TestProgram. Each test writes setting.ini,
''' restarts Form1 and builds folders next to the exe, then checks the Module1 values, the files
''' left on disk or the menus built. Mouse input is replaced by calling private handlers through
''' reflection, and message boxes are answered by a timer. All tests share the exe folder and the
''' My.Forms instances, so each one recreates the folders it needs with Fresh before calling Start.
''' </summary>
Public Class Form1Tests

    <Fact>
    Public Sub Start_ReadsSettingsMakesFoldersAndShowsForm4AndTitle()
        For Each name As String In {"最近使ったファイル", "最近使ったファイル（日付別）", "マイ ショートカット"}
            ' Fresh leaves each folder empty so it can be deleted, which proves that Start creates
            ' them again itself.
            Directory.Delete(Fresh(name))
        Next
        ' These lines come before the TITLE=0 that Start appends, and the earlier key wins, so
        ' TITLE=1 shows the splash screen.
        Start("TITLE=1", "FILEDELETEDAY=7", "JOGAI=DOC", "TOUKA=50", "TUIKAMENUNAME07=メモ", "TUIKAMENUPATH07=C:\memo")

        Assert.Equal(7, xFILEDELETEDAY)
        Assert.Equal("doc", xJOGAI)
        Assert.Equal({"メモ", "C:\memo"}, {xTUIKAMENU(7, 0), xTUIKAMENU(7, 1)})
        For Each name As String In {"最近使ったファイル", "最近使ったファイル（日付別）", "マイ ショートカット"}
            Assert.True(Directory.Exists(Path.Combine(Application.StartupPath, name)), name)
        Next
        ' Lets queued show and hide work run before visibility is checked.
        Application.DoEvents()
        Assert.False(My.Forms.Form1.Visible)
        Assert.True(My.Forms.Form4.Visible)
        ' The third argument compares to 2 decimal places, since Opacity may not hold exactly 0.5.
        Assert.Equal(0.5, My.Forms.Form4.Opacity, 2)
        Assert.True(My.Forms.SplashScreen1.Visible)
        Assert.Equal("バージョン 3.0.2.0", My.Forms.SplashScreen1.Version.Text)
        ' Closed here so the splash screen does not stay open into the next test.
        My.Forms.SplashScreen1.Close()
    End Sub

    <Fact>
    Public Sub Start_DeletesShortcutsOlderThanTheDays()
        Dim recent As String = Fresh("最近使ったファイル")
        Dim dated As String = Fresh("最近使ったファイル（日付別）")
        ' With a 5-day limit, the 10-day-old files are past the cutoff and the 2-day-old ones are
        ' not.
        Dim oldRecent As String = Touch(Path.Combine(recent, "old.lnk"), 10)
        Dim newRecent As String = Touch(Path.Combine(recent, "new.lnk"), 2)
        Dim oldDated As String = Touch(Path.Combine(dated, "20260101", "old.lnk"), 10)
        Dim newDated As String = Touch(Path.Combine(dated, "20260101", "new.lnk"), 2)

        ' FOLDERDELETE=0 keeps empty-folder cleanup out of this test, so only file deletion by age
        ' is checked.
        Start("FILEDELETE=1", "FILEDELETEDAY=5", "FOLDERDELETE=0")

        Assert.False(File.Exists(oldRecent))
        ' A file one level down in a dated folder must also be deleted.
        Assert.False(File.Exists(oldDated))
        Assert.True(File.Exists(newRecent))
        Assert.True(File.Exists(newDated))
    End Sub

    <Fact>
    Public Sub Start_RemovesEmptyFolders()
        Dim recent As String = Fresh("最近使ったファイル")
        Dim dated As String = Fresh("最近使ったファイル（日付別）")
        Directory.CreateDirectory(Path.Combine(recent, "empty"))
        Directory.CreateDirectory(Path.Combine(dated, "20260101"))
        ' Creates 250 more empty dated folders.
        For day As Integer = 1 To 250 ' 日付別フォルダが 201 を超えてたまっても消せる
            Directory.CreateDirectory(Path.Combine(dated, Today.AddDays(-day).ToString("yyyyMMdd")))
        Next
        ' Touch creates the parent folders, which gives folders holding a file that must survive.
        Dim kept1 As String = Touch(Path.Combine(recent, "full", "a.lnk"))
        Dim kept2 As String = Touch(Path.Combine(dated, "20260102", "a.lnk"))

        Start("FOLDERDELETE=1")

        Assert.False(Directory.Exists(Path.Combine(recent, "empty")))
        Assert.False(Directory.Exists(Path.Combine(dated, "20260101")))
        Assert.True(File.Exists(kept1))
        Assert.True(File.Exists(kept2))
        ' Only the dated folder holding a file remains, so the 250 generated empty ones were all
        ' removed.
        Assert.Single(Directory.GetDirectories(dated))
    End Sub

    <Fact>
    Public Sub Menu_ListsUserMenusSettingsAndExit()
        ' Rows 00 and 42 have both name and path, while row 01 has a name only.
        Dim f As Form1 = Start("TUIKAMENUNAME00=メニューA", "TUIKAMENUPATH00=" & Fresh("マイ ショートカット"),
                               "TUIKAMENUNAME01=空き",
                               "TUIKAMENUNAME42=メニューB", "TUIKAMENUPATH42=" & Application.StartupPath)
        f.FileContextMenuStrip2.Show(Cursor.Position)

        Dim texts As List(Of String) = f.FileContextMenuStrip2.Items.OfType(Of ToolStripMenuItem)().Select(Function(i) i.Text).ToList()
        ' Row 01 is missing from the expected captions, so a row with no path adds no item. User
        ' menus come before Settings and Exit, and only the last four items are compared.
        Assert.Equal({"メニューA", "メニューB", "設定(&S)", "整理王.NETの終了(&E)"}, texts.Skip(texts.Count - 4))
    End Sub

    <Fact>
    Public Sub Hover_ListsOpenFolderThenFoldersThenFiles()
        Dim folder As String = Fresh("マイ ショートカット")
        Directory.CreateDirectory(Path.Combine(folder, "b"))
        Directory.CreateDirectory(Path.Combine(folder, "a"))
        Touch(Path.Combine(folder, "x.lnk"))
        Touch(Path.Combine(folder, "y.url"))
        ' wlf.ini is absent from the expected captions, so it must not be listed.
        Touch(Path.Combine(folder, "wlf.ini"))
        ' A 2048-byte file is expected to show as "3 KB" in its tooltip.
        Dim plain As String = Touch(Path.Combine(folder, "plain.txt"), 0, New String("z"c, 2048))
        Dim f As Form1 = Start("TUIKAMENUNAME00=S", "TUIKAMENUPATH00=" & Beside("マイ ショートカット"))

        Dim menu As ToolStripMenuItem = OpenMenu(f, "S")
        Hover(menu)

        Dim items As List(Of ToolStripItem) = menu.DropDownItems.Cast(Of ToolStripItem)().ToList()
        ' The expected layout is the open-folder item, then a separator, then folders, then files.
        Assert.Equal("フォルダを開く", items(0).Text)
        Assert.IsType(Of ToolStripSeparator)(items(1))
        Assert.Equal({"a", "b"}, items.Skip(2).Take(2).Select(Function(i) i.Text))
        ' The .lnk and .url items lose their extensions, and file captions are sorted before
        ' comparing, so only which files appear is checked.
        Assert.Equal({"plain.txt", "x", "y"}, items.Skip(4).Select(Function(i) i.Text).OrderBy(Function(t) t))
        Assert.Equal("更新日:" & File.GetLastWriteTime(plain) & vbCrLf & "サイズ：3 KB", Find(menu.DropDownItems, "plain.txt").ToolTipText)
    End Sub

    ''' <summary>
    ''' KOUSINBI=0 shows only the name. With KOUSINBI=1, KOUSINKATA 0 and 1 put the date before the
    ''' name and 2 and 3 put it after, with odd values adding the time.
    ''' </summary>
    <Theory>
    <InlineData(0, 0, "note")>
    <InlineData(1, 0, "{0:yyyy/MM/dd}-note")>
    <InlineData(1, 1, "{0:yyyy/MM/dd HH:mm}-note")>
    <InlineData(1, 2, "note-{0:yyyy/MM/dd}")>
    <InlineData(1, 3, "note-{0:yyyy/MM/dd HH:mm}")>
    Public Sub Hover_CaptionsUnderRecentFilesFollowKousinbiAndKousinkata(ByVal kousinbi As Integer, ByVal kousinkata As Integer, ByVal caption As String)
        ' The file is 3 days old, so its date differs from today's.
        Dim note As String = Touch(Path.Combine(Fresh("最近使ったファイル"), "note.lnk"), 3)
        Dim f As Form1 = Start("KOUSINBI=" & kousinbi, "KOUSINKATA=" & kousinkata,
                               "TUIKAMENUNAME00=R", "TUIKAMENUPATH00=" & Beside("最近使ったファイル"))

        Dim menu As ToolStripMenuItem = OpenMenu(f, "R")
        Hover(menu)

        ' Index 2 skips the open-folder item and the separator.
        Assert.Equal(String.Format(caption, File.GetLastWriteTime(note)), menu.DropDownItems(2).Text)
    End Sub

    <Fact>
    Public Sub LeftClick_OpensTheFile()
        Dim marker As String = Path.Combine(Application.StartupPath, "opened")
        File.Delete(marker)
        ' The script creates a marker file, which shows that opening the item really ran it.
        Dim script As String = Touch(Path.Combine(Fresh("マイ ショートカット"), "open.sh"), 0, "#!/bin/sh" & vbLf & "touch '" & marker & "'" & vbLf)
        ' The execute bit lets the script run when it is opened.
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
        Dim f As Form1 = Start("TUIKAMENUNAME00=S", "TUIKAMENUPATH00=" & Beside("マイ ショートカット"))
        Dim menu As ToolStripMenuItem = OpenMenu(f, "S")
        Hover(menu)

        Click(f, Find(menu.DropDownItems, "open.sh"), MouseButtons.Left)

        Dim waited As Stopwatch = Stopwatch.StartNew()
        ' The script runs in another process, so this waits up to 10 seconds for the marker.
        Do Until File.Exists(marker) OrElse waited.Elapsed.TotalSeconds > 10
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(File.Exists(marker))
    End Sub

    <Fact>
    Public Sub RightClick_TurnsOffOpenWithForFoldersAndDeleteForRootFolders()
        Dim recent As String = Fresh("最近使ったファイル")
        Directory.CreateDirectory(Path.Combine(recent, "sub"))
        Touch(Path.Combine(recent, "a.txt"))
        Dim f As Form1 = Start("FOLDERDELETE=0", "TUIKAMENUNAME00=R", "TUIKAMENUPATH00=" & Beside("最近使ったファイル"))
        Dim menu As ToolStripMenuItem = OpenMenu(f, "R")

        Hover(menu)
        ' Under the recent-files folder, the item for a.txt has the caption "a".
        Click(f, Find(menu.DropDownItems, "a"), MouseButtons.Right)
        Assert.True(f.ContextMenuStrip1.Visible)
        Assert.True(f.削除DToolStripMenuItem.Enabled)
        Assert.True(f.プログラムの選択CToolStripMenuItem.Enabled)

        Click(f, Find(menu.DropDownItems, "sub"), MouseButtons.Right)
        Assert.True(f.削除DToolStripMenuItem.Enabled)
        ' For a folder, delete stays enabled but choosing a program is turned off.
        Assert.False(f.プログラムの選択CToolStripMenuItem.Enabled)

        ' Right-clicking the top-level menu, the configured root folder, turns off both commands.
        Click(f, menu, MouseButtons.Right)
        Assert.False(f.削除DToolStripMenuItem.Enabled)
        Assert.False(f.プログラムの選択CToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheFileOrFolderOnceConfirmed()
        Dim folder As String = Fresh("マイ ショートカット")
        Dim file As String = Touch(Path.Combine(folder, "a.txt"))
        Touch(Path.Combine(folder, "sub", "b.txt"))
        Dim f As Form1 = Start("TUIKAMENUNAME00=S", "TUIKAMENUPATH00=" & Beside("マイ ショートカット"))
        Dim menu As ToolStripMenuItem = OpenMenu(f, "S")
        Hover(menu)

        Click(f, Find(menu.DropDownItems, "a.txt"), MouseButtons.Right)
        ' Answering No must leave the file. The same right-clicked item is then deleted on Yes.
        Answer(DialogResult.No, AddressOf f.削除DToolStripMenuItem.PerformClick)
        Assert.True(IO.File.Exists(file))
        Answer(DialogResult.Yes, AddressOf f.削除DToolStripMenuItem.PerformClick)
        Assert.False(IO.File.Exists(file))

        Click(f, Find(menu.DropDownItems, "sub"), MouseButtons.Right)
        ' A folder that still holds a file is removed once confirmed.
        Answer(DialogResult.Yes, AddressOf f.削除DToolStripMenuItem.PerformClick)
        Assert.False(Directory.Exists(Path.Combine(folder, "sub")))
    End Sub

    <Fact>
    Public Sub Hotkey_OpensTheMenuOnlyForTheRegisteredKey()
        Dim f As Form1 = Start()
        Dim wndProc As MethodInfo = GetType(Form1).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        Const WM_HOTKEY As Integer = &H312

        ' The two messages differ only in lParam, and this one must be ignored.
        wndProc.Invoke(f, {Message.Create(f.Handle, WM_HOTKEY, IntPtr.Zero, New IntPtr(&H200005))})
        Assert.False(f.FileContextMenuStrip2.Visible)

        wndProc.Invoke(f, {Message.Create(f.Handle, WM_HOTKEY, IntPtr.Zero, New IntPtr(&H200003))})
        ' Only this lParam matches the key Form1 registered.
        Assert.True(f.FileContextMenuStrip2.Visible)
    End Sub

    <Fact>
    Public Sub Settings_ChangeSavedInForm2IsReadAtTheNextStart()
        Dim f As Form1 = Start("FILEDELETEDAY=30")

        OpenMenu(f, "設定(&S)").PerformClick()
        Dim form2 As Form2 = My.Forms.Form2
        Assert.True(form2.Visible)
        ' The raw text is edited as a user would type it.
        form2.TextBoxSetting.Text = form2.TextBoxSetting.Text.Replace("FILEDELETEDAY=30", "FILEDELETEDAY=12")
        form2.SaveButton.PerformClick()

        ' Reload is used instead of Start so the file Form2 saved is read, not overwritten.
        Reload()
        Assert.Equal(12, xFILEDELETEDAY)
    End Sub

    <Fact>
    Public Sub Form4Click_OpensTheMenu()
        Dim f As Form1 = Start()

        ' The protected OnClick raises Click, which reaches Form4_Click.
        CallPrivate(My.Forms.Form4, "OnClick", EventArgs.Empty)

        Assert.True(f.FileContextMenuStrip2.Visible)
    End Sub
End Class

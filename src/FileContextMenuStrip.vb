' Builds a context menu of folders and files and rebuilds it every time it opens. The Opening
' handler clears the items and adds them in groups, with separators: recent-files folders, then
' the shortcut, desktop, documents and favorites folders when their flags are set, then user
' entries from xTUIKAMENU, then the settings and exit commands. Each folder item from
' CreateMenuItem carries a placeholder child, and MenuItem_MouseHover swaps it for the folder's
' real contents from GetItemArray. Mouse-up on any path item raises ToolStripMenuItemClick with
' that item, whose Name holds its full path. The inRecentFiles field, set during a hover, tells
' CreateMenuItem how to label files.
Option Strict Off
Option Explicit On
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO
Imports Microsoft.Win32

Public Class FileContextMenuStrip
    Inherits Windows.Forms.ContextMenuStrip

    ''' <summary>
    ''' Written by MenuItem_MouseHover and read by CreateMenuItem. Its value comes from the last
    ''' hovered folder, so it also affects items built later during Opening. A value of 1 switches
    ''' file labels to the date-stamped format.
    ''' </summary>
    Private inRecentFiles
    'メンバ変数の宣言(rootDirectory)
    Private _RootDirectory As String
    ''' <summary>
    ''' Holds only the item created most recently. Each builder assigns this field before calling
    ''' AddHandler on MenuItem, so the handlers attach to the new item; reversing that order would
    ''' hook the previous item instead.
    ''' </summary>
    Private WithEvents MenuItem As New ToolStripMenuItem

    ''' <summary>
    ''' The exit and settings items live as long as the strip and are added again on each opening,
    ''' which is why their Click handlers are removed before being added.
    ''' </summary>
    Private WithEvents Menuend As New ToolStripMenuItem("整理王.NETの終了(&E)")
    Private WithEvents Menuset As New ToolStripMenuItem("設定(&S)")
    Private WithEvents Menuhelp As New ToolStripMenuItem("ヘルプ(&H)")
    Private WithEvents Menuweb As New ToolStripMenuItem("作者ホームページ(&W)")

    ''' <summary>
    ''' メニュークリック時に発生
    ''' </summary>
    Public Event ToolStripMenuItemClick(ByVal sender As Object, ByVal e As MouseEventArgs)

    ''' <summary>
    ''' RootDirectoryプロパティ（読み書き用）
    ''' </summary>
    ''' <value>The RootDirectory.</value>
    ''' <returns>The RootDirectory.</returns>
    Public Property RootDirectory() As String
        '読み込み用
        Get
            Return Me._RootDirectory
        End Get
        '書き込み用
        Set(ByVal Value As String)
            Me._RootDirectory = Value
        End Set
    End Property

    ''' <summary>
    ''' メニューを開く時に発生
    ''' </summary>
    Private Sub FileContextMenuStrip_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Opening

        Dim item As String
        Dim MySep1 As ToolStripSeparator
        Dim MySep2 As ToolStripSeparator
        Dim MySep As ToolStripSeparator
        Dim xSeparator As ToolStripSeparator
        Dim i As Object

        Dim xFAVORITES As String
        Dim xDESKTOP As String
        Dim xMUDOCU As String

        ' Desktop, documents and favorites are found by listing the parent of the Favorites path,
        ' so each appears only when it is a direct child of that parent.
        xFAVORITES = Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
        xDESKTOP = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        xMUDOCU = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        '項目をクリア
        Me.Items.Clear()

        ' Items are already cleared here, so an empty RootDirectory leaves the menu with no
        ' entries.
        If Me.RootDirectory = "" Then
            Exit Sub
        End If

        'カーソル変更
        Me.Cursor = Cursors.WaitCursor

        '*****
        '最近使ったファイル

        For Each item In Me.GetItemArray(Me.RootDirectory)

            ' Only children of RootDirectory whose full path equals one of the two recent-files
            ' folders under Application.StartupPath are shown, so this group is empty unless
            ' RootDirectory contains those folders.
            If item = Application.StartupPath & "\最近使ったファイル" Or item = Application.StartupPath & "\最近使ったファイル（日付別）" Then
                Me.MenuItem = CreateMenuItem(item)
                Me.Items.Add(Me.MenuItem)
                AddHandler MenuItem.MouseHover, AddressOf MenuItem_MouseHover
                AddHandler MenuItem.MouseUp, AddressOf MenuItem_Click
            End If
        Next

        MySep = New ToolStripSeparator
        Me.Items.Add(MySep)

        '*****
        'マイ ショートカット
        If xMENUSHOTCUT = 1 Then
            For Each item In Me.GetItemArray(Application.StartupPath)

                If item = Application.StartupPath & "\マイ ショートカット" Then
                    Me.MenuItem = CreateMenuItem(item)
                    Me.Items.Add(Me.MenuItem)
                    AddHandler MenuItem.MouseHover, AddressOf MenuItem_MouseHover
                    AddHandler MenuItem.MouseUp, AddressOf MenuItem_Click
                End If
            Next

            MySep1 = New ToolStripSeparator
            Me.Items.Add(MySep1)

        End If

        '*****
        'デスクトップ
        If xMENUDESKTOP = 1 Then
            ' Removing "\Favorites" turns "<profile>\Favorites" into "<profile>". The loop keeps
            ' only the child whose path equals the desktop folder exactly.
            For Each item In Me.GetItemArray(xFAVORITES.Replace("\Favorites", ""))

                If item = xDESKTOP Then
                    Me.MenuItem = CreateMenuItem(item)
                    Me.Items.Add(Me.MenuItem)
                    AddHandler MenuItem.MouseHover, AddressOf MenuItem_MouseHover
                    AddHandler MenuItem.MouseUp, AddressOf MenuItem_Click
                End If
            Next

            MySep2 = New ToolStripSeparator
            Me.Items.Add(MySep2)
            '*****
        End If

        '*****
        'マイドキュメント
        If xMENUMUDOCU = 1 Then
            For Each item In Me.GetItemArray(xFAVORITES.Replace("\Favorites", ""))

                If item = xMUDOCU Then
                    Me.MenuItem = CreateMenuItem(item)
                    Me.Items.Add(Me.MenuItem)
                    AddHandler MenuItem.MouseHover, AddressOf MenuItem_MouseHover
                    AddHandler MenuItem.MouseUp, AddressOf MenuItem_Click
                End If
            Next

            xSeparator = New ToolStripSeparator
            Me.Items.Add(xSeparator)

        End If


        'お気に入り
        If xMENUFAVORITES = 1 Then
            For Each item In Me.GetItemArray(xFAVORITES.Replace("\Favorites", ""))

                If item = xFAVORITES Then
                    Me.MenuItem = CreateMenuItem(item)
                    Me.Items.Add(Me.MenuItem)
                    AddHandler MenuItem.MouseHover, AddressOf MenuItem_MouseHover
                    AddHandler MenuItem.MouseUp, AddressOf MenuItem_Click
                End If
            Next

            xSeparator = New ToolStripSeparator
            Me.Items.Add(xSeparator)

        End If

        'ユーザー登録メニュー
        For i = 0 To 99

            ' Column 1 of each of the 100 rows holds a path and column 0 holds the label. Rows
            ' whose path is shorter than two characters are skipped. The label is set after
            ' CreateMenuItem, so it replaces the name derived from the path.
            If xTUIKAMENU(i, 1).Length > 1 Then
                Me.MenuItem = CreateMenuItem(xTUIKAMENU(i, 1))
                Me.Items.Add(Me.MenuItem)
                Me.MenuItem.Text = xTUIKAMENU(i, 0)
                AddHandler MenuItem.MouseHover, AddressOf MenuItem_MouseHover
                AddHandler MenuItem.MouseUp, AddressOf MenuItem_Click
            End If

        Next

        MySep = New ToolStripSeparator
        Me.Items.Add(MySep)

        '*****
        '設定
        If xMENUICON = 1 Then
            ' The icon images are set again on every opening, so a change to xMENUICON shows the
            ' next time the menu opens.
            Menuset.Image = My.Resources.icon3.ToBitmap
        Else
            Menuset.Image = Nothing
        End If

        Me.Items.Add(Menuset)
        ' Removing the handler first keeps exactly one Click handler on this persistent item.
        ' Without it, each opening would add another, and one click would open the settings form
        ' several times.
        RemoveHandler Menuset.Click, AddressOf Menuset_Click
        AddHandler Menuset.Click, AddressOf Menuset_Click

        xSeparator = New ToolStripSeparator
        Me.Items.Add(xSeparator)

        '終了
        If xMENUICON = 1 Then
            Menuend.Image = My.Resources.icon4.ToBitmap
        Else
            Menuend.Image = Nothing
        End If
        Me.Items.Add(Menuend)
        RemoveHandler Menuend.Click, AddressOf Menuend_Click
        AddHandler Menuend.Click, AddressOf Menuend_Click

        'カーソルを元に戻す
        Me.Cursor = Cursors.Default

        'キャンセルしない
        e.Cancel = False

    End Sub

    ''' <summary>
    ''' 項目を選択された時に発生
    ''' </summary>
    Private Sub MenuItem_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        Dim Mi As ToolStripMenuItem

        '押されたのは何？
        Mi = DirectCast(sender, ToolStripMenuItem)

        ' File items have no children, so they stop here. Folder items always have at least the
        ' placeholder or earlier contents, so every hover clears and rebuilds the submenu.
        If Mi.DropDownItems.Count = 0 Then Exit Sub

        'カーソル変更
        Me.Cursor = Cursors.WaitCursor

        '項目をクリア
        Mi.DropDownItems.Clear()

        '最近使ったファイル（更新日のものは表示させない）
        If Mi.Name.Contains(Application.StartupPath & "\最近使ったファイル") Then
            '（日付別）
            If Mi.Name.Contains(Application.StartupPath & "\最近使ったファイル（日付別）") Then
                ' The plain folder's path is a prefix of the dated folder's path, so the outer
                ' Contains is true for both. This inner check keeps the dated list at 0, and
                ' inRecentFiles is 1 only for the plain folder and paths under it.
                inRecentFiles = 0
            Else
                inRecentFiles = 1
            End If
        Else
            '通常記述
            inRecentFiles = 0
        End If

        'フォルダを開く
        Dim xFoldMenuItem As New ToolStripMenuItem
        ' The "open folder" entry copies the folder's path into Name, so clicking it reports the
        ' folder itself through ToolStripMenuItemClick.
        xFoldMenuItem.Name = Mi.Name
        xFoldMenuItem.Text = "フォルダを開く"
        If xMENUICON = 1 Then
            xFoldMenuItem.Image = My.Resources.icon12.ToBitmap
        End If
        Me.MenuItem = xFoldMenuItem
        Mi.DropDownItems.Add(xFoldMenuItem)
        AddHandler MenuItem.MouseUp, AddressOf MenuItem_Click

        'サブディレクトリがある場合
        'セパレータ
        Dim xSepMenuItem As New ToolStripSeparator
        Mi.DropDownItems.Add(xSepMenuItem)

        ' Each child becomes a new item. Child folders get their own placeholder and hover
        ' handler, so deeper levels are also filled only when hovered.
        For Each item As String In GetItemArray(Mi.Name)

            'Wlf.iniは表示しない
            If System.IO.Path.GetFileName(item).ToLower = "wlf.ini" Then
                Continue For
            End If

            Me.MenuItem = CreateMenuItem(item)
            Mi.DropDownItems.Add(Me.MenuItem)
            AddHandler MenuItem.MouseHover, AddressOf MenuItem_MouseHover
            AddHandler MenuItem.MouseUp, AddressOf MenuItem_Click
        Next

        'カーソルを元に戻す
        Me.Cursor = Cursors.Default

        'メニュー更新
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' 指定されたpath内のディレクトリおよび
    ''' ファイルのフルパスの配列を取得する
    ''' </summary>
    Friend Overridable Function GetItemArray(ByVal Path) As ArrayList

        ' Folders come first and are sorted by full path. Files are appended afterwards without
        ' sorting, in the order Directory.GetFiles returns them.
        Dim xArrayList As New ArrayList
        Dim strDirName As String
        Dim strFileName As String
        Dim e As Exception

        ' Any failure, such as a missing or unreadable path, is swallowed. The method then returns
        ' whatever it collected before the error, which may be an empty list.
        Try
            'ディレクトリ用
            For Each strDirName In System.IO.Directory.GetDirectories(Path)
                xArrayList.Add(strDirName)
            Next
            xArrayList.Sort()
            'ファイル用
            For Each strFileName In System.IO.Directory.GetFiles(Path)
                xArrayList.Add(strFileName)
            Next
        Catch e
            'エラーの場合、何もしない
        End Try

        ' Only the dated recent-files folder is re-sorted with myReverserClass. This sort covers
        ' the whole list, files included.
        If Path = Application.StartupPath & "\最近使ったファイル（日付別）" Then
            Dim RC As New myReverserClass()   '新規インスタンスの作成。
            xArrayList.Sort(RC)               '逆順に並べ替え
        End If

        Return xArrayList

    End Function

    ''' <summary>
    ''' MenuItem作成＆返し
    ''' </summary>
    ''' <param name="xPath">Path</param>
    ''' <returns>Returns MenuItem.</returns>
    Private Function CreateMenuItem(ByVal xPath As String) As ToolStripMenuItem
        ' Any failing statement is skipped and the item is still returned with whatever Text,
        ' Image and Name were set before the failure.
        On Error Resume Next
        Dim MenuItem As New ToolStripMenuItem

        'アイコン
        If xMENUICON = 1 Then

            'システムアイコン取得のための構造体のインスタンスを作成する
            '現在のインスタンスの全ての要素に既定値を設定する
            Dim fi As New SHFILEINFO()

            'ディレクトリのアイコンのイメージを取得する
            Dim hImg As IntPtr = SHGetFileInfo(xPath, 0, fi,
                                                 System.Runtime.InteropServices.Marshal.SizeOf(fi),
                                                 SHGFI_ICON Or SHGFI_SMALLICON)

            'SHGetFileInfo関数が失敗した時は、0が返される
            If Not (hImg.Equals(IntPtr.Zero)) Then
                'イメージをアイコンに変換する
                Dim sysIcon As Icon = Drawing.Icon.FromHandle(fi.hIcon)
                ' The bitmap is copied before the Icon is disposed and the handle is destroyed.
                ' Doing it the other way round would read a freed handle, and skipping DestroyIcon
                ' would leak one handle per item.
                MenuItem.Image = sysIcon.ToBitmap
                'アイコンのハンドルを破棄する
                sysIcon.Dispose()
                DestroyIcon(fi.hIcon)

            End If

        End If

        ' Folders get a blank child so the menu shows a submenu arrow. MenuItem_MouseHover
        ' replaces it with real contents.
        If System.IO.Directory.Exists(xPath) Then

            MenuItem.Text = LastDirectryName(xPath)

            '最近使ったファイル（日付別）の場合
            If xPath.Contains(Application.StartupPath & "\最近使ったファイル（日付別）\") Then
                ' Dated folder names are read as yyyyMMdd and split at characters 0-4, 4-6 and 6-8
                ' into yyyy/MM/dd. A name equal to today's date gets the "today" wrapper.
                If Today.ToString("yyyyMMdd") = LastDirectryName(xPath) Then
                    MenuItem.Text = "今日（" & LastDirectryName(xPath).Substring(0, 4) & "/" & LastDirectryName(xPath).Substring(4, 2) & "/" & LastDirectryName(xPath).Substring(6, 2) & "）"
                Else
                    MenuItem.Text = LastDirectryName(xPath).Substring(0, 4) & "/" & LastDirectryName(xPath).Substring(4, 2) & "/" & LastDirectryName(xPath).Substring(6, 2)
                End If
            End If

            '子フォルダがあった時用
            MenuItem.DropDownItems.Add("")

            'サブディレクトリ存在チェック後、文字列変換
            If MenuItem.Text = "Favorites" Then
                MenuItem.Text = "お気に入り"
                If xMENUICON = 1 Then
                    If windowsName = "Windows XP" Or windowsName = "Windows 2000" Then
                        MenuItem.Image = My.Resources.icon0.ToBitmap
                    End If
                End If
            End If

            ' These checks compare the display text, not the path, so they also match a folder
            ' elsewhere that has the same name.
            If MenuItem.Text = "最近使ったファイル" Or MenuItem.Text = "最近使ったファイル（日付別）" Then
                If xMENUICON = 1 Then
                    If windowsName = "Windows XP" Or windowsName = "Windows 2000" Then
                        MenuItem.Image = My.Resources.icon1.ToBitmap
                    End If
                    If windowsName = "Windows Vista" Then
                        MenuItem.Image = My.Resources.icon11.ToBitmap
                    End If
                End If
            End If

            If MenuItem.Text = "My Documents" Then
                MenuItem.Text = "マイ ドキュメント"
                If xMENUICON = 1 Then
                    If windowsName = "Windows XP" Or windowsName = "Windows 2000" Then
                        MenuItem.Image = My.Resources.icon8.ToBitmap
                    End If
                End If
            End If

            If MenuItem.Text = "デスクトップ" Then
                If xMENUICON = 1 Then
                    If windowsName = "Windows XP" Or windowsName = "Windows 2000" Then
                        MenuItem.Image = My.Resources.icon5.ToBitmap
                    End If
                End If
            End If


        ElseIf System.IO.File.Exists(xPath) Then

            '一覧で最終更新日時Enableの場合
            If inRecentFiles = 1 Then
                ' In the recent-files folder, the last four characters are always cut from the
                ' file name. For example, "memo.lnk" (8 characters) becomes Substring(0, 4), which
                ' is "memo".
                If xKOUSINBI = 1 Then
                    ' Cases 0 and 1 put the last-write date before the name, and 2 and 3 put it
                    ' after. Cases 1 and 3 add hours and minutes. Any other value leaves Text
                    ' empty.
                    Select Case xKOUSINKATA
                        Case 0
                            MenuItem.Text = System.IO.File.GetLastWriteTime(xPath).ToString("yyyy/MM/dd") & "-" & System.IO.Path.GetFileName(xPath).Substring(0, System.IO.Path.GetFileName(xPath).Length - 4)
                        Case 1
                            MenuItem.Text = System.IO.File.GetLastWriteTime(xPath).ToString("yyyy/MM/dd HH:mm") & "-" & System.IO.Path.GetFileName(xPath).Substring(0, System.IO.Path.GetFileName(xPath).Length - 4)
                        Case 2
                            MenuItem.Text = System.IO.Path.GetFileName(xPath).Substring(0, System.IO.Path.GetFileName(xPath).Length - 4) & "-" & System.IO.File.GetLastWriteTime(xPath).ToString("yyyy/MM/dd")
                        Case 3
                            MenuItem.Text = System.IO.Path.GetFileName(xPath).Substring(0, System.IO.Path.GetFileName(xPath).Length - 4) & "-" & System.IO.File.GetLastWriteTime(xPath).ToString("yyyy/MM/dd HH:mm")
                    End Select
                Else
                    MenuItem.Text = System.IO.Path.GetFileName(xPath).Substring(0, System.IO.Path.GetFileName(xPath).Length - 4)
                End If
            Else
                ' With inRecentFiles 0, only .lnk and .url files lose their extension. Other files
                ' show their full name.
                If System.IO.Path.GetFileName(xPath).Substring((System.IO.Path.GetFileName(xPath).Length - 3), 3).ToUpper = "LNK" Or System.IO.Path.GetFileName(xPath).Substring((System.IO.Path.GetFileName(xPath).Length - 3), 3).ToUpper = "URL" Then
                    MenuItem.Text = System.IO.Path.GetFileName(xPath).Substring(0, System.IO.Path.GetFileName(xPath).Length - 4)
                Else
                    MenuItem.Text = System.IO.Path.GetFileName(xPath)
                End If
            End If

            Dim sh As Object
            Dim objLink As Object

            Dim xTooltipMessage As String
            xTooltipMessage = ""

            ' Tooltips depend on the extension. A .lnk file shows its target and last-write time,
            ' a .url file shows only its target, and any other file shows last-write time and
            ' size.
            If xTOOLTIP = 1 Then

                'lnk
                If Path.GetExtension(xPath).Substring(1, Path.GetExtension(xPath).Length - 1).ToLower = "lnk" Then

                    ' The shortcut object is created through late binding, which Option Strict Off
                    ' allows. TargetPath is read from whatever the shell returns.
                    sh = CreateObject("WScript.Shell")
                    objLink = sh.CreateShortcut(xPath)  'リンクファイルのプロパティ情報を取得する

                    'ターゲットのファイルパス取得
                    If objLink.TargetPath.ToString.Length >= 1 Then
                        ' The target takes a line of its own only when it is not empty. Otherwise
                        ' the tooltip shows just the update time.
                        xTooltipMessage = objLink.TargetPath.ToString & vbCrLf
                    End If

                    MenuItem.ToolTipText = xTooltipMessage & "更新日:" & System.IO.File.GetLastWriteTime(xPath)


                ElseIf Path.GetExtension(xPath).Substring(1, Path.GetExtension(xPath).Length - 1).ToLower = "url" Then

                    sh = CreateObject("WScript.Shell")
                    objLink = sh.CreateShortcut(xPath)  'リンクファイルのプロパティ情報を取得する
                    'ターゲットのファイルパス取得

                    If objLink.TargetPath.ToString.Length >= 1 Then
                        MenuItem.ToolTipText = objLink.TargetPath.ToString
                    End If

                Else
                    Dim xinfo As New System.IO.FileInfo(xPath)
                    ' The size is rounded down to whole KB, then 1 is added. For example, 2048
                    ' bytes gives Int(2) + 1, which is 3 KB, and 0 bytes shows 1 KB.
                    MenuItem.ToolTipText = "更新日:" & System.IO.File.GetLastWriteTime(xPath) & vbCrLf & "サイズ：" & Format(Int(xinfo.Length / 1024) + 1, "###,###,##0") & " KB"

                End If

            End If

        End If

        ' Name always holds the full path, whether the path is a folder, a file, or neither.
        ' Handlers and GetItemArray rely on it to know which path an item stands for.
        MenuItem.Name = xPath

        Return MenuItem

    End Function

    ''' <summary>
    ''' メニューごとに発生
    ''' </summary>
    Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' This is wired to MouseUp, not Click. Subscribers receive the item as sender, so they can
        ' read the target path from its Name and the mouse button from e.
        RaiseEvent ToolStripMenuItemClick(sender, e)
    End Sub

    ''' <summary>
    ''' メニュー内の終了で発生
    ''' </summary>
    Private Sub Menuend_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' End stops the process at once, without normal form shutdown, so the tray icon is hidden
        ' first to keep it from lingering.
        Form1.NotifyIcon1.Visible = False
        End
    End Sub

    ''' <summary>
    ''' メニュー内の設定で発生
    ''' </summary>
    Private Sub Menuset_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Form2.Show()
    End Sub

    ''' <summary>
    ''' メニュー内のWEBへ飛ぶ。
    ''' </summary>
    Private Sub Menuweb_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.author-home.example")
    End Sub

    ''' <summary>
    ''' 最終ディレクトリ名を返す関数
    ''' </summary>
    Private Function LastDirectryName(ByVal Path As String) As String

        ' The separator is converted from Char to String because Split takes a string delimiter
        ' here.
        Dim Separator As String = System.IO.Path.DirectorySeparatorChar
        Dim FName() As String
        Dim LastIndex As Integer

        ' The last segment after splitting is returned. "a\b\c" gives "c", and a path ending in a
        ' separator gives an empty string.
        FName = Split(Path, Separator)
        LastIndex = UBound(FName)
        LastDirectryName = FName(LastIndex)

    End Function


    ''' <summary>
    ''' SHGetFileInfoメソッドに必要な構造体
    ''' </summary>
    Private Structure SHFILEINFO
        ''' <summary>
        ''' The field order and sizes must match the shell's SHFILEINFO layout, because
        ''' SHGetFileInfo fills this structure by reference.
        ''' </summary>
        Public hIcon As IntPtr ' : アイコンへのハンドル 
        Public iIcon As IntPtr ' : アイコンリストのインデックス 
        Public dwAttributes As Integer ' : ファイル属性  
        ''' <summary>
        ''' The fixed lengths of 260 and 80 characters match the display-name and type-name buffers
        ''' of the native structure.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String  ' : ファイル名
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String  ' : ファイルの種類
    End Structure

    '定数
    Private Const SHGFI_ICON As Integer = &H100&
    Private Const SHGFI_LARGEICON As Integer = &H0&
    ''' <summary>
    ''' SHGFI_ICON asks for an icon handle in hIcon, which the caller must then destroy. Combining
    ''' it with SHGFI_SMALLICON requests the small size used in menus.
    ''' </summary>
    Private Const SHGFI_SMALLICON As Integer = &H1&

    'API関数SHGetFileInfoの宣言
    Private Declare Function SHGetFileInfo Lib "shell32.dll" ( _
       ByVal pszPath As String, _
       ByVal dwFileAttributes As Integer, _
       ByRef psfi As SHFILEINFO, _
       ByVal cbFileInfo As Integer, _
       ByVal uFlags As Integer) As IntPtr

    'API関数DestroyIconの宣言
    Private Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    '関連付けされているアプリケーション情報の取得 
    Public Declare Function FindExecutable Lib "shell32.dll" _
       Alias "FindExecutableA" (ByVal lpFile As String, _
       ByVal lpDirectory As String, ByVal lpResult As String) As Integer

    ''' <summary>
    ''' This overload takes a StringBuilder for the result, so the caller supplies a writable buffer
    ''' for the executable path. The other overload passes a String and binds to the ANSI entry
    ''' point.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("shell32.dll", EntryPoint:="FindExecutable")> _
    Public Shared Function FindExecutable(ByVal lpFile As String, _
       ByVal lpDirectory As String, ByVal lpResult As _
       System.Text.StringBuilder) As Integer
    End Function

End Class

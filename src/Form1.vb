' Runs a tray program that files the shortcuts Windows puts in the Recent folder. Load reads
' setting.ini, prunes old shortcuts and empty subfolders in the two sorting folders under the
' startup path, watches Recent with FileSystemWatcher1, and registers Ctrl+Alt+Space as a hotkey.
' A file created in Recent turns Timer1 on; its tick turns the timer off and calls filesort, which
' sorts each entry Dir lists in Recent into a per-program folder and a per-day folder. The hotkey
' reaches WndProc and pops up FileContextMenuStrip2. A right click there stores the item path in
' xName, which the Open, Open With and Delete handlers then act on. The form also serves as the
' version dialog and is hidden after Load.
Imports System.IO
Public Class Form1
    <System.Runtime.InteropServices.DllImport("user32")> Private Shared Function _
    RegisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifier As Integer, _
                   ByVal vk As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("user32")> Private Shared Function _
    UnregisterHotKey(ByVal hWnd As IntPtr, ByVal id As Integer) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("shell32.dll")> Public Shared Function _
    FindExecutable(ByVal lpFile As String, ByVal lpDirectory As String, _
                   ByVal lpResult As System.Text.StringBuilder) As Integer
    End Function
    Private Const MOD_ALT As Byte = &H1
    Private Const MOD_CONTROL As Byte = &H2
    Private Const MOD_SHIFT As Byte = &H4
    ''' <summary>
    ''' Set to 1 by the RegisterHotKey overload in Load, and passed to UnregisterHotKey when the
    ''' form closes.
    ''' </summary>
    Private id As Integer
    ''' <summary>
    ''' Holds the LParam that WM_HOTKEY carries for the registered key, so WndProc can tell this
    ''' hotkey's message apart.
    ''' </summary>
    Private lParam As IntPtr




    'Iniファイル読込関数
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Reads one value from an ini file into a 255-space buffer and returns the text up to the
    ''' first null character that the API writes after the value.
    ''' </summary>
    Public Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String
        Dim strTmp As String
        strTmp = Space$(255)
        GetPrivateProfileString(ApName, KeyName, Defaults, strTmp, Len(strTmp), Filename)
        ' Example: a stored value of 1 leaves "1" followed by a null, so InStr returns 2 and Left
        ' keeps one character, "1".
        GetIni = Strings.Left(strTmp, InStr(strTmp, Chr(0)) - 1)
    End Function
    '-------------------------------
    'ファイルをコピーする関数
    Public Declare Function CopyFile Lib "kernel32" Alias "CopyFileA" _
            (ByVal lpExistingFileName As String, _
            ByVal lpNewFileName As String, _
            ByVal bFailIfExists As Long) As Long


    'ファイルを移動する関数
    Public Declare Function MoveFile Lib "kernel32" Alias "MoveFileA" _
            (ByVal lpExistingFileName As String, _
            ByVal lpNewFileName As String) As Long
    ''' <summary>
    ''' Handles a click on an item of the file menu, where each item's Name holds a full path. A
    ''' right click prepares and shows ContextMenuStrip1. Any other button opens the item.
    ''' </summary>
    Private Sub FileContextMenuStrip2_ToolStripMenuItemClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FileContextMenuStrip2.ToolStripMenuItemClick
        Dim menu As ToolStripMenuItem
        menu = CType(sender, ToolStripMenuItem)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            プログラムの選択CToolStripMenuItem.Enabled = True
            ' xName is shared with the Open, Open With and Delete handlers, which act on the item
            ' last right-clicked.
            xName = menu.Name
            ' Delete stays disabled for the menu's root folders: Favorites, Desktop, My Documents
            ' and the three folders the program creates under its startup path.
            If xName = Environment.GetFolderPath(Environment.SpecialFolder.Favorites) Or _
                xName = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) Or _
                xName = Environment.GetFolderPath(Environment.SpecialFolder.Personal) Or _
                xName = Application.StartupPath & "\最近使ったファイル" Or _
                xName = Application.StartupPath & "\最近使ったファイル（日付別）" Or _
                xName = Application.StartupPath & "\マイ ショートカット" Then
                削除DToolStripMenuItem.Enabled = False
            Else
                削除DToolStripMenuItem.Enabled = True
            End If
            ' Open With works on a shortcut file, so it is enabled only when the path is an
            ' existing file. For a folder the menu still appears, without that item.
            If System.IO.File.Exists(menu.Name) Then
                ContextMenuStrip1.Show(Me, Me.PointToClient(Cursor.Position))
            Else
                プログラムの選択CToolStripMenuItem.Enabled = False
                ContextMenuStrip1.Show(Me, Me.PointToClient(Cursor.Position))

            End If

        Else

            ' A file always opens. A folder opens only when the item is the "フォルダを開く" entry or
            ' when OPENFOLDER is 1. Otherwise the click does nothing.
            If System.IO.File.Exists(menu.Name) Then
                Try
                    Process.Start(menu.Name)

                Catch ex As Exception
                    Dim errorMessage As String
                    errorMessage = String.Format("{0}{1}ファイル名:{2}", ex.Message, vbCrLf, menu.Name)

                    MessageBox.Show(errorMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally

                End Try
            ElseIf menu.Text = "フォルダを開く" Then
                Try
                    Process.Start(menu.Name)

                Catch ex As Exception
                    Dim errorMessage As String
                    errorMessage = String.Format("{0}{1}ファイル名:{2}", ex.Message, vbCrLf, menu.Name)

                    MessageBox.Show(errorMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally

                End Try
            ElseIf xOPENFOLDER = 1 Then


                ' With OPENFOLDER set to 1, a click on any folder item opens that folder directly.
                Try
                    Process.Start(menu.Name)

                Catch ex As Exception
                    Dim errorMessage As String
                    errorMessage = String.Format("{0}{1}ファイル名:{2}", ex.Message, vbCrLf, menu.Name)

                    MessageBox.Show(errorMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally

                End Try

            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides the tray icon so it is not left in the tray after exit, and releases the hotkey under
    ''' the id set in Load.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        NotifyIcon1.Visible = False
        UnregisterHotKey(Me.Handle, Me.id)

    End Sub
    ''' <summary>
    ''' Runs once at start-up. It stops a second instance, loads settings, creates and prunes the
    ''' sorting folders, starts the watcher, fills the version labels, shows the other windows,
    ''' hides itself and registers the hotkey.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '多重起動かどうかをチェックする
        If UBound(System.Diagnostics.Process.GetProcessesByName _
              (System.Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 Then
            '多重起動されていればメッセージを出す
            MsgBox("多重起動はできません。")
            ' The array holds every process with this name, including this one, so two running
            ' copies give UBound 1. Exit Sub stops the rest of Load from running after Exit is
            ' requested.
            Application.Exit()
            Exit Sub
            'Process.GetProcessesByName(...)の配列の添え字が0ならば、
            '多重起動されていない
        End If

        'タスクトレイのアイコンマウスホバー時に表示される名前を設定する
        NotifyIcon1.Text = "整理王.NET Ver3.0.2"

        ' Every setting comes from section FILESORT of setting.ini in the application folder. The
        ' third argument is the default used when the key is missing.
        xMOVE = GetIni("FILESORT", "MOVE", 1, My.Application.Info.DirectoryPath & "\setting.ini") '元々のファイルを移動するかコピーするか

        xFOLDERDELETE = GetIni("FILESORT", "FOLDERDELETE", 1, My.Application.Info.DirectoryPath & "\setting.ini") '消えたファイルの部分削除をするか

        xFILEDELETE = GetIni("FILESORT", "FILEDELETE", 0, My.Application.Info.DirectoryPath & "\setting.ini") '指定ファイル以上のファイルを削除するか
        xFILEDELETEDAY = GetIni("FILESORT", "FILEDELETEDAY", 30, My.Application.Info.DirectoryPath & "\setting.ini") '指定ファイル以上の日付
        xJOGAI = GetIni("FILESORT", "JOGAI", "", My.Application.Info.DirectoryPath & "\setting.ini").ToLower '整理王の除外拡張子
        xTOUKA = GetIni("FILESORT", "TOUKA", 100, My.Application.Info.DirectoryPath & "\setting.ini") '透過度
        xMADO = GetIni("FILESORT", "MADO", 1, My.Application.Info.DirectoryPath & "\setting.ini") '窓を表示するか
        xMADOSYO = GetIni("FILESORT", "MADOSYO", 0, My.Application.Info.DirectoryPath & "\setting.ini") '窓を少しだけ表示するか
        xMADOTOP = GetIni("FILESORT", "MADOTOP", 1, My.Application.Info.DirectoryPath & "\setting.ini") '窓を一番上に置くか
        xKOUSINBI = GetIni("FILESORT", "KOUSINBI", 0, My.Application.Info.DirectoryPath & "\setting.ini") '更新日別ファイルを整理するか
        xKOUSINKATA = GetIni("FILESORT", "KOUSINKATA", 0, My.Application.Info.DirectoryPath & "\setting.ini") '作成日別ファイルを整理するか
        xTITLE = GetIni("FILESORT", "TITLE", 1, My.Application.Info.DirectoryPath & "\setting.ini") 'タイトルを表示するか
        xMENUICON = GetIni("FILESORT", "MENUICON", 1, My.Application.Info.DirectoryPath & "\setting.ini") 'マイアイコンを表示するか
        xMENUDESKTOP = GetIni("FILESORT", "MENUDESKTOP", 1, My.Application.Info.DirectoryPath & "\setting.ini") 'デスクトップを表示するか
        xMENUMUDOCU = GetIni("FILESORT", "MENUMUDOCU", 1, My.Application.Info.DirectoryPath & "\setting.ini") 'マイドキュメントを表示するか
        xMENUFAVORITES = GetIni("FILESORT", "MENUFAVORITES", 1, My.Application.Info.DirectoryPath & "\setting.ini") 'お気に入りを表示するか
        xMENUSHOTCUT = GetIni("FILESORT", "MENUSHOTCUT", 1, My.Application.Info.DirectoryPath & "\setting.ini") 'ショートカットを表示するか
        xTOOLTIP = GetIni("FILESORT", "TOOLTIP", 1, My.Application.Info.DirectoryPath & "\setting.ini") 'ツールチップを表示するか
        xOPENFOLDER = GetIni("FILESORT", "OPENFOLDER", 1, My.Application.Info.DirectoryPath & "\setting.ini") 'フォルダを開くショートカットを作成するか
        Dim i As Object '変数
        ' Loads 100 name/path pairs for extra menu entries. The key suffix is two digits, so i = 7
        ' reads TUIKAMENUNAME07 and TUIKAMENUPATH07. Missing keys give empty strings.
        For i = 0 To 99
            xTUIKAMENU(i, 0) = GetIni("FILESORT", "TUIKAMENUNAME" & Format(i, "00"), "", My.Application.Info.DirectoryPath & "\setting.ini") '追加メニュー名
            xTUIKAMENU(i, 1) = GetIni("FILESORT", "TUIKAMENUPATH" & Format(i, "00"), "", My.Application.Info.DirectoryPath & "\setting.ini") '追加メニュー
        Next
        '必要フォルダがあるかどうかの確認
        If System.IO.Directory.Exists(Application.StartupPath & "\最近使ったファイル") = False Then
            '無ければ作成します。
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\最近使ったファイル")
        End If
        If System.IO.Directory.Exists(Application.StartupPath & "\最近使ったファイル（日付別）") = False Then
            '無ければ作成します。
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\最近使ったファイル（日付別）")
        End If
        If System.IO.Directory.Exists(Application.StartupPath & "\マイ ショートカット") = False Then
            '無ければ作成します。
            System.IO.Directory.CreateDirectory(Application.StartupPath & "\マイ ショートカット")
        End If

        ' Windowsバージョンの判定

        Dim os As OperatingSystem = Environment.OSVersion

        ' Stays "不明" for any platform and version pair not listed below, such as major 6 with a
        ' minor other than 0.
        windowsName = "不明" ' Windows 名（デフォルト値）

        Select Case os.Platform
            Case PlatformID.Win32Windows
                ' Windows 95/98/Meの場合
                If os.Version.Major = 4 Then
                    Select Case os.Version.Minor
                        Case 0
                            windowsName = "Windows 95"
                        Case 10
                            windowsName = "Windows 98"
                        Case 90
                            windowsName = "Windows Me"
                    End Select
                End If

            Case PlatformID.Win32NT

                If os.Version.Major = 4 Then
                    ' Windows NT 4.0
                    windowsName = "Windows NT 4.0"


                ElseIf os.Version.Major = 5 Then
                    ' Windows 2000(5.0) / XP(5.1) / Server 2003(5.2)
                    Select Case os.Version.Minor
                        Case 0
                            windowsName = "Windows 2000"
                        Case 1
                            windowsName = "Windows XP"
                        Case 2
                            windowsName = "Windows Server 2003"
                    End Select

                ElseIf os.Version.Major = 6 Then
                    ' Windows Vista(6.0)
                    Select Case os.Version.Minor
                        Case 0
                            windowsName = "Windows Vista"
                    End Select
                End If

        End Select

        '不必要なショートカットを削除する
        '---------------------------------------------------------------
        '消えたファイルの部分削除
        '---------------------------------------------------------------
        Dim recentFolder As String
        '最近使ったファイル
        recentFolder = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Recent)

        ' With FILEDELETE set to 1, deletes .lnk files older than FILEDELETEDAY days from both
        ' sorting folders. The search covers all subfolders.
        If xFILEDELETE = 1 Then
            Dim recentShortcut As String
            For Each recentShortcut In System.IO.Directory.GetFiles(Application.StartupPath & "\最近使ったファイル", "*.lnk", System.IO.SearchOption.AllDirectories)
                Dim currentTime As New DateTime
                currentTime = DateTime.Now
                Dim lastWriteTime As New DateTime
                lastWriteTime = System.IO.File.GetLastWriteTime(recentShortcut)
                Dim age As TimeSpan
                age = currentTime.Subtract(lastWriteTime)
                ' Days counts whole days only. With the default of 30, a shortcut last written 30
                ' days and 23 hours ago gives 30 and is kept, while 31 days gives 31 and is
                ' deleted.
                If age.Days > xFILEDELETEDAY Then
                    System.IO.File.Delete(recentShortcut)
                End If
            Next

            Dim datedShortcut As String
            For Each datedShortcut In System.IO.Directory.GetFiles(Application.StartupPath & "\最近使ったファイル（日付別）", "*.lnk", System.IO.SearchOption.AllDirectories)
                Dim currentTime As New DateTime
                currentTime = DateTime.Now
                Dim lastWriteTime As New DateTime
                lastWriteTime = System.IO.File.GetLastWriteTime(datedShortcut)
                Dim age As TimeSpan
                age = currentTime.Subtract(lastWriteTime)
                If age.Days > xFILEDELETEDAY Then
                    System.IO.File.Delete(datedShortcut)
                End If
            Next
        End If

        '消えたファイルの部分削除
        '-------------------------------
        If xFOLDERDELETE = 1 Then


            ' Each array starts with 201 slots (indexes 0 to 200) and grows when more names come,
            ' counting the "." and ".." entries that Dir returns.
            Dim DDirA(200)
            Dim DDirB(200)
            Dim dwTemp
            Dim remTemp
            Dim cntTemp
            Dim intTemp
            dwTemp = Application.StartupPath & "\" & "最近使ったファイル\"
            ' Dir with the Directory attribute also returns plain files, so GetAttr keeps only
            ' real folders. The "." and ".." entries pass this test and are stored too.
            remTemp = Dir(dwTemp, FileAttribute.Directory)
            cntTemp = 0
            Do Until remTemp = ""
                If (GetAttr(dwTemp & remTemp) And FileAttribute.Directory) = FileAttribute.Directory Then
                    ' Grows the array by one slot only when the count passes its upper bound. The
                    ' first 201 names fit without resizing.
                    If cntTemp > UBound(DDirA) Then ReDim Preserve DDirA(cntTemp)
                    DDirA(cntTemp) = remTemp
                    cntTemp = cntTemp + 1
                End If
                remTemp = Dir()
            Loop

            ' All slots are walked. Unused slots are empty and fail the Len test.
            For intTemp = 0 To UBound(DDirA)
                ' Probing runs in a second loop because Dir keeps a single search state. A Dir
                ' call with a path inside the collecting loop would restart it and lose the
                ' listing.
                If Len(DDirA(intTemp)) >= 1 And DDirA(intTemp) <> ".." And DDirA(intTemp) <> "." Then
                    ' A subfolder counts as empty when Dir finds no normal file in it. It is then
                    ' deleted with everything below it, including any nested folders.
                    If Dir(Application.StartupPath & "\" & "最近使ったファイル\" & DDirA(intTemp) & "\" & "*.*", FileAttribute.Normal) = "" Then
                        System.IO.Directory.Delete(Application.StartupPath & "\" & "最近使ったファイル\" & DDirA(intTemp), True)
                    End If
                End If
            Next

            ' The same collect-then-probe pass for the per-day folder, reusing the counters with
            ' the second array.
            dwTemp = Application.StartupPath & "\" & "最近使ったファイル（日付別）\"
            remTemp = Dir(dwTemp, FileAttribute.Directory)
            cntTemp = 0
            Do Until remTemp = ""
                If (GetAttr(dwTemp & remTemp) And FileAttribute.Directory) = FileAttribute.Directory Then
                    If cntTemp > UBound(DDirB) Then ReDim Preserve DDirB(cntTemp)
                    DDirB(cntTemp) = remTemp
                    cntTemp = cntTemp + 1
                End If
                remTemp = Dir()
            Loop

            For intTemp = 0 To UBound(DDirB)
                If Len(DDirB(intTemp)) >= 1 And DDirB(intTemp) <> ".." And DDirB(intTemp) <> "." Then
                    If Dir(Application.StartupPath & "\" & "最近使ったファイル（日付別）\" & DDirB(intTemp) & "\" & "*.*", FileAttribute.Normal) = "" Then
                        System.IO.Directory.Delete(Application.StartupPath & "\" & "最近使ったファイル（日付別）\" & DDirB(intTemp), True)
                    End If
                End If
            Next
        End If
        '消えたファイルの部分削除
        '--------------------------------------

        FileSystemWatcher1.Path = recentFolder
        ' Events start only after the path is set. Creations in Recent then reach
        ' FileSystemWatcher1_Created.
        FileSystemWatcher1.EnableRaisingEvents = True

        'ContextMenuStrip1()のルートディレクトリを指定
        FileContextMenuStrip2.RootDirectory = Application.StartupPath & "\"


        'バージョン情報ダイアログ、ベタ打ち（確認用）
        Dim strAppTitle As String


        ' Falls back to the assembly file name without extension when the assembly has no title.
        If My.Application.Info.Title <> "" Then
            strAppTitle = My.Application.Info.Title
        Else
            strAppTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("{0} のバージョン情報", strAppTitle)
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("バージョン {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description


        ' Form4 is shown in both cases. When MADO is not 1 it is made fully transparent instead of
        ' left unshown.
        If xMADO = 1 Then
            Form4.Show()
        Else
            Form4.Show()
            Form4.Opacity = 0

        End If

        If xTITLE = 1 Then
            'タイトル表示
            SplashScreen1.Show()
        End If


        ' This form is only the version dialog, so it stays hidden while the program runs from the
        ' tray. Show makes it visible after Load, so the Hide is posted to run after that.
        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Hide))

        ' Calls the five-argument overload below with Keys and KeyModifiers arguments. It fills
        ' the id and lParam fields by reference for WndProc and FormClosing.
        Me.RegisterHotKey(Me.Handle, Keys.Space, KeyModifiers.Alt Or KeyModifiers.Control, id, lParam)

    End Sub
    ''' <summary>
    ''' For each entry in Recent, reads the shortcut's target and looks up the program associated
    ''' with it. The program's FileDescription names a folder under 最近使ったファイル. A folder named with
    ''' today's date in yyyyMMdd form is created under the dated folder.
    ''' </summary>
    Private Sub filesort()
        ' Any run-time error ends the whole pass at ErrorHandler. Entries not yet handled wait
        ' until the next watcher event starts the timer again.
        On Error GoTo ErrorHandler
        Dim FileName

        Dim FlDir As String

        FlDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Recent)


        FileName = Dir(FlDir & "\*.*", FileAttribute.Normal) ' 最初の"hoge.txt"を変数に格納
        Do While FileName <> ""

            ' ショートカットから参照先の名前（フルパス）の取得
            Dim targetPath As String = ""
            ' Shell オブジェクトを CreateObject で生成
            Dim objShell, objShcut As Object
            ' A new WScript.Shell object is created for each entry. CreateShortcut opens the
            ' existing .lnk so its TargetPath can be read.
            objShell = CreateObject("WScript.Shell")
            ' ショートカットオブジェクトを作成
            objShcut = objShell.CreateShortcut(FlDir & "\" & FileName)
            ' ショートカットの参照元を取得
            targetPath = objShcut.TargetPath

            '次のコードはファイル関連付けの情報を取得してます。
            Dim ReturnValue As Long
            Dim lpResult As New System.Text.StringBuilder(255)

            ' FindExecutable writes the associated program's path into the 255-capacity buffer.
            ' The shell API reports success with a value above 32.
            ReturnValue = FindExecutable(targetPath, Nothing, lpResult)

            ' On success, targetPath changes from the document to its program. Every other return
            ' value, listed or not, deletes the shortcut from Recent and skips to the next entry.
            Select Case ReturnValue
                Case Is > 32
                    targetPath = lpResult.ToString
                Case 0
                    System.IO.File.Delete(FlDir & "\" & FileName)
                    GoTo NextFile
                Case 2
                    System.IO.File.Delete(FlDir & "\" & FileName)
                    GoTo NextFile
                Case 3
                    System.IO.File.Delete(FlDir & "\" & FileName)
                    GoTo NextFile
                Case 11
                    System.IO.File.Delete(FlDir & "\" & FileName)
                    GoTo NextFile
                Case 31
                    System.IO.File.Delete(FlDir & "\" & FileName)
                    GoTo NextFile
                Case Else
                    System.IO.File.Delete(FlDir & "\" & FileName)
                    GoTo NextFile
            End Select
            'ファイル名からバージョン情報を取得

            Dim fileVer As System.Diagnostics.FileVersionInfo
            ' Reads version data from the associated program, not the document. Its
            ' FileDescription becomes the folder name.
            fileVer = System.Diagnostics.FileVersionInfo.GetVersionInfo(targetPath)
            'ディレクトリが存在するか調べる

            If System.IO.Directory.Exists(Application.StartupPath & "\" & "最近使ったファイル" & "\" & fileVer.FileDescription) = False Then
                '無ければ作成します。
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\" & "最近使ったファイル" & "\" & fileVer.FileDescription)
            End If
            ' Only files from the current day go into this folder in move mode. In copy mode it is
            ' created but nothing is put in it.
            If System.IO.Directory.Exists(Application.StartupPath & "\" & "最近使ったファイル（日付別）" & "\" & Today.ToString("yyyyMMdd")) = False Then
                '無ければ作成します。
                System.IO.Directory.CreateDirectory(Application.StartupPath & "\" & "最近使ったファイル（日付別）" & "\" & Today.ToString("yyyyMMdd"))
            End If


            ' An old copy with the same name is removed first, because File.Move fails when the
            ' destination already exists.
            If System.IO.File.Exists(Application.StartupPath & "\" & "最近使ったファイル" & "\" & fileVer.FileDescription & "\" & FileName) = True Then
                System.IO.File.Delete(Application.StartupPath & "\" & "最近使ったファイル" & "\" & fileVer.FileDescription & "\" & FileName)
            End If

            ' Move mode puts a copy in the dated folder, overwriting any file of that name. It
            ' then moves the shortcut out of Recent into the program folder.
            If xMOVE = 1 Then


                If System.IO.Path.GetExtension(objShcut.TargetPath).Length >= 1 Then
                    ' The extension without its dot is a substring test on the whole JOGAI string.
                    ' "doc" counts as excluded when JOGAI contains "docx". Excluded shortcuts are
                    ' only deleted from Recent.
                    If xJOGAI.Contains((System.IO.Path.GetExtension(objShcut.TargetPath)).Substring(1, (System.IO.Path.GetExtension(objShcut.TargetPath)).Length - 1).ToLower()) = False Then
                        System.IO.File.Copy(FlDir & "\" & FileName, Application.StartupPath & "\" & "最近使ったファイル（日付別）" & "\" & Today.ToString("yyyyMMdd") & "\" & FileName, True)
                        System.IO.File.Move(FlDir & "\" & FileName, Application.StartupPath & "\" & "最近使ったファイル" & "\" & fileVer.FileDescription & "\" & FileName)

                    Else
                        If System.IO.File.Exists(FlDir & "\" & FileName) Then
                            System.IO.File.Delete(FlDir & "\" & FileName)
                        End If
                    End If

                Else
                    ' A target with no extension is not filed at all. Its shortcut is simply
                    ' removed from Recent.
                    If System.IO.File.Exists(FlDir & "\" & FileName) Then
                        System.IO.File.Delete(FlDir & "\" & FileName)
                    End If
                End If
            Else
                ' Copy mode leaves the shortcut in Recent. It overwrites the copy in the program
                ' folder.
                System.IO.File.Copy(FlDir & "\" & FileName, Application.StartupPath & "\" & "最近使ったファイル" & "\" & fileVer.FileDescription & "\" & FileName, True)

            End If

NextFile:
            '        FileNameにはhoge.txt以降のファイル名が格納される
            '        最後には何もないため、その場合は"FileName = ""となる
            FileName = Dir()
        Loop
        Exit Sub
' FileMode.Create replaces error.txt on each failure, so it holds only the latest error
' description.
ErrorHandler:
        Dim paName As String
        Dim st1 As System.IO.StreamWriter

        paName = Application.StartupPath & "\error.txt"
        st1 = New System.IO.StreamWriter(New System.IO.FileStream(paName, System.IO.FileMode.Create))
        st1.Write(Err.Description)
        st1.Close()
    End Sub

    Private Sub FileSystemWatcher1_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Changed

    End Sub

    ''' <summary>
    ''' Only enables the timer. A burst of creations starts a single sort pass when the timer next
    ''' ticks.
    ''' </summary>
    Private Sub FileSystemWatcher1_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles FileSystemWatcher1.Created
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' The timer is turned off before sorting, so each enable gives one pass. A creation during the
    ''' pass turns it on again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        filesort()
    End Sub
    ''' <summary>
    ''' Hides the version dialog instead of closing it, which keeps the form, tray icon and hotkey
    ''' alive.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click

        Me.Hide()

    End Sub

    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        If (e.Button And Windows.Forms.MouseButtons.Left) = Windows.Forms.MouseButtons.Left Then

        End If
    End Sub
    ''' <summary>
    ''' Catches the registered hotkey before normal message handling.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        Const WM_HOTKEY As Integer = &H312

        If (m.Msg = WM_HOTKEY) Then
            ' Example: Ctrl+Alt+Space gives (32 << 16) Or 3 = &H200003, the value stored in lParam
            ' at registration. Other hotkey messages fall through to the base class.
            If m.LParam.Equals(lParam) Then


                Form4.Activate()
                FileContextMenuStrip2.Show(Me, Me.PointToClient(Cursor.Position))
                Return
            End If
        End If

        ' それ以外のメッセージはベースクラスの処理を実行
        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' Opens the path stored by the last right click on the file menu.
    ''' </summary>
    Private Sub 開くOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 開くOToolStripMenuItem.Click
        Process.Start(xName)

    End Sub

    Private Sub プログラムの選択CToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プログラムの選択CToolStripMenuItem.Click
        ' Errors in any step below are suppressed, and no message is shown.
        On Error Resume Next

        ' Shell オブジェクトを CreateObject で生成
        Dim objShell, objShcut As Object
        objShell = CreateObject("WScript.Shell")
        ' ショートカットオブジェクトを作成
        objShcut = objShell.CreateShortcut(xName)
        ' ショートカットの参照元を取得

        Process.Start("rundll32.exe", "shell32.dll,OpenAs_RunDLL " & objShcut.TargetPath)

    End Sub

    ''' <summary>
    ''' Asks before deleting the path from the last right click. A file is deleted alone; any other
    ''' path is removed as a folder with all its contents.
    ''' </summary>
    Private Sub 削除DToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除DToolStripMenuItem.Click

        If MsgBox(xName & " を削除しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, "整理王.NET") = MsgBoxResult.Yes Then
            If System.IO.File.Exists(xName) Then
                Try
                    System.IO.File.Delete(xName)

                Catch ex As Exception
                    Dim errorMessage As String
                    errorMessage = String.Format("{0}{1}ファイル名:{2}", ex.Message, vbCrLf, xName)

                    MessageBox.Show(errorMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally

                End Try
            Else
                ' Anything that is not an existing file is treated as a folder. A path that is
                ' neither shows the exception text in the error box.
                Try
                    System.IO.Directory.Delete(xName, True)
                Catch ex As Exception
                    Dim errorMessage As String
                    errorMessage = String.Format("{0}{1}ファイル名:{2}", ex.Message, vbCrLf, xName)

                    MessageBox.Show(errorMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally

                End Try


            End If
        End If


    End Sub

    ''' <summary>
    ''' ホットキーを登録し、WM_HOTKEY が運ぶ値（下位ワードに修飾キー、上位ワードにキー）を lParam に返す
    ''' </summary>
    Private Sub RegisterHotKey(ByVal hWnd As IntPtr, ByVal key As Keys, ByVal modifiers As KeyModifiers, ByRef id As Integer, ByRef lParam As IntPtr)
        ' Only one hotkey is registered, so the id is fixed at 1. FormClosing releases it under
        ' the same id.
        id = 1
        ' Packs the key into the high word and the modifiers into the low word, the layout
        ' WM_HOTKEY uses in its LParam.
        lParam = New IntPtr((key << 16) Or modifiers)
        ' Four arguments select the user32 declaration rather than this overload. The modifier
        ' flags pass through unchanged as fsModifier.
        RegisterHotKey(hWnd, id, modifiers, key)
    End Sub

    ''' <summary>
    ''' Values match the Win32 hotkey modifier flags, so combinations made with Or can go straight
    ''' to RegisterHotKey.
    ''' </summary>
    <Flags()> _
    Private Enum KeyModifiers As Integer
        None = 0
        Alt = 1
        Control = 2
        Shift = 4
    End Enum
End Class

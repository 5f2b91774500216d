''' <summary>
''' Checks that FileContextMenuStrip.GetItemArray puts subfolders before files, each in name order.
''' It also checks that the dated recent-files folder comes back newest first, and that a folder
''' that does not exist yields an empty result.
''' </summary>
Public Class FileContextMenuStripTests

    <Fact>
    Public Sub GetItemArray_SortsFoldersBeforeFilesAndTheDatedFolderNewestFirst()
        Dim strip As New FileContextMenuStrip()
        Dim folder As String = Fresh("マイ ショートカット")
        Directory.CreateDirectory(Path.Combine(folder, "b"))
        ' Folders and dated folders are created out of order, so the assertions prove sorting and
        ' not creation order.
        Directory.CreateDirectory(Path.Combine(folder, "a"))
        Touch(Path.Combine(folder, "c.txt"))
        Dim dated As String = Fresh("最近使ったファイル（日付別）")
        Directory.CreateDirectory(Path.Combine(dated, "20260101"))
        Directory.CreateDirectory(Path.Combine(dated, "20261201"))
        Directory.CreateDirectory(Path.Combine(dated, "20260601"))

        Assert.Equal({"a", "b", "c.txt"}, strip.GetItemArray(folder).Cast(Of String)().Select(AddressOf Path.GetFileName))
        ' The dated folder is passed as Beside builds it, joined with "\" the way the program
        ' does, not in the Path.Combine form used above.
        Assert.Equal({"20261201", "20260601", "20260101"}, strip.GetItemArray(Beside("最近使ったファイル（日付別）")).Cast(Of String)().Select(AddressOf Path.GetFileName))
        Assert.Empty(strip.GetItemArray(Path.Combine(folder, "missing")))
    End Sub
End Class

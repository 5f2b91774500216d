' Stand-in for the Windows Script Host object WScript.Shell (COM), which this machine does not have.
' Mono's CreateObject("WScript.Shell") makes this class, found by its ProgId in an assembly beside
' the exe. Only CreateShortcut(path).TargetPath, which the program reads, is here.
<ProgId("WScript.Shell")> _
Public Class WshShell

    Public Function CreateShortcut(ByVal PathLink As String) As WshShortcut
        Return New WshShortcut(PathLink)
    End Function
End Class

Public Class WshShortcut
    Private ReadOnly _TargetPath As String = ""

    ''' <summary>
    ''' .lnk: the local base path in the Shell Link file's LinkInfo. .url: URL= in [InternetShortcut].
    ''' </summary>
    Public Sub New(ByVal PathLink As String)
        Select Case Path.GetExtension(PathLink).ToLower()
            Case ".lnk"
                Dim data() As Byte = File.ReadAllBytes(PathLink)
                Dim flags As Integer = BitConverter.ToInt32(data, &H14)
                Dim pos As Integer = &H4C
                If (flags And 1) <> 0 Then 'HasLinkTargetIDList
                    pos += 2 + BitConverter.ToUInt16(data, pos)
                End If
                If (flags And 2) <> 0 AndAlso (BitConverter.ToInt32(data, pos + 8) And 1) <> 0 Then 'HasLinkInfo, VolumeIDAndLocalBasePath
                    Dim start As Integer = pos + BitConverter.ToInt32(data, pos + 16)
                    Dim finish As Integer = Array.IndexOf(data, CByte(0), start)
                    _TargetPath = Text.Encoding.Default.GetString(data, start, finish - start)
                End If
            Case ".url"
                Dim section As String = ""
                For Each line As String In File.ReadAllLines(PathLink)
                    line = line.Trim()
                    If line.StartsWith("[") Then
                        section = line
                    ElseIf section.ToLower() = "[internetshortcut]" AndAlso line.ToLower().StartsWith("url=") Then
                        _TargetPath = line.Substring(4)
                    End If
                Next
            Case Else
                Throw New ArgumentException("ショートカットのパスは .lnk または .url で終わる必要があります。", "PathLink")
        End Select
    End Sub

    Public ReadOnly Property TargetPath() As String
        Get
            Return _TargetPath
        End Get
    End Property
End Class

''' <summary>
''' Form1_Load が setting.ini から読み込み、Form1 と FileContextMenuStrip が参照する共通の値
''' </summary>
Module Module1
    ''' <summary>
    ''' Set on right-click, then read by the menu commands that act on that item.
    ''' </summary>
    Public xName As String '右クリックされた項目のパス
    Public windowsName As String 'Windows 名
    ''' <summary>
    ''' The Integer fields below act as switches that the code compares with 1, as Form4 does with
    ''' xMADOTOP and xMADOSYO.
    ''' </summary>
    Public xMOVE As Integer
    Public xFOLDERDELETE As Integer
    Public xFILEDELETE As Integer
    Public xFILEDELETEDAY As Integer
    ''' <summary>
    ''' The tests expect JOGAI=DOC to be stored as "doc", so it is lowercased on load.
    ''' </summary>
    Public xJOGAI As String
    Public xTOUKA As Integer
    Public xMADO As Integer
    Public xMADOSYO As Integer
    Public xMADOTOP As Integer
    Public xKOUSINBI As Integer
    Public xKOUSINKATA As Integer
    Public xTITLE As Integer
    Public xMENUICON As Integer
    Public xMENUDESKTOP As Integer
    Public xMENUMUDOCU As Integer
    Public xMENUFAVORITES As Integer
    Public xMENUSHOTCUT As Integer
    Public xTOOLTIP As Integer
    Public xOPENFOLDER As Integer
    ''' <summary>
    ''' The two-digit number in the TUIKAMENUNAME/TUIKAMENUPATH keys picks the row, so
    ''' TUIKAMENUNAME07 fills (7, 0).
    ''' </summary>
    Public xTUIKAMENU(99, 1) As String '追加メニュー（0:名前、1:パス）
End Module

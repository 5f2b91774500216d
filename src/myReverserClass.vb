''' <summary>
''' 通常とは逆の順に並べ替える比較クラス（日付別フォルダを新しい順にする）
''' </summary>
Public Class myReverserClass
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Swapping the arguments flips the result, so "20261201" sorts before "20260101".
        Return Comparer.Default.Compare(y, x)
    End Function
End Class

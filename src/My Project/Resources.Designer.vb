Namespace My.Resources

    '''<summary>
    '''  ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        '''<summary>
        '''  このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        '''</summary>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("WindowsApplication1.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property icon0() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icon0"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icon1() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icon1"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icon3() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icon3"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icon4() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icon4"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icon5() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icon5"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icon8() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icon8"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icon11() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icon11"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property icon12() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("icon12"), Global.System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace

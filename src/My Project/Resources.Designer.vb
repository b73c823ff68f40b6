Namespace My.Resources

    ''' <summary>
    ''' The images in Resources.resx. HideModuleName lets callers write My.Resources.Button as well
    ''' as My.Resources.Resources.Button.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("RennoVel.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property Add16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Add16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Button() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Button", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Button_Pressed() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Button_Pressed", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EarnPoints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EarnPoints", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo64x64() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo64x64", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SpendPoints() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SpendPoints", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TransactionComplete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TransactionComplete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TransactionFail() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TransactionFail", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace

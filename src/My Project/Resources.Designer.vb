Namespace My.Resources
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("NorvoMex.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property evbelor As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("evbelor"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Persons_25x25 As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Persons_25x25"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

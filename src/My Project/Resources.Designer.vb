Namespace My.Resources

    'De afbeeldingen van het programma (My Project\Resources.resx).
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PelbeTra.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property MadeInBelgium_250_238() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("MadeInBelgium_250_238"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace

Namespace My.Resources

    'Strongly-typed access to My Project/Resources.resx.
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("ConexionSQL.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property fondo_login() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fondo_login"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Usuario_globo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Usuario_globo"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

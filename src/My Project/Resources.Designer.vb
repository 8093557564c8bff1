' The project's own resources (My.Resources), read from My Project\Resources.resx.
Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("NetworkTrace2020.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property OBTEREL_Logo_2017() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OBTEREL_Logo_2017"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

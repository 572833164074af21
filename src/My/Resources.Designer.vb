'------------------------------------------------------------------------------
' The project's resources (My/Resources.resx), looked up by name through one ResourceManager.
'------------------------------------------------------------------------------

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Picture_Viewer_Pro.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Black_Logo_Resized() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Black_Logo_Resized"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Camera() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("Camera")
            End Get
        End Property

    End Module

End Namespace

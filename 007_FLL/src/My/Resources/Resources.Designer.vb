Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("FLL.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property HintergrundDialog() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HintergrundDialog"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OrdnerÖffnen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OrdnerÖffnen"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

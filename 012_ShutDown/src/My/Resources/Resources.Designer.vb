Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ShutDown.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property HintergrundDialog() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("HintergrundDialog"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Menu() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Menu"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property abmelden() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("abmelden"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Energiesparen() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Energiesparen"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Herunterfahren() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Herunterfahren"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Neustart() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Neustart"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Beenden() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Beenden"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

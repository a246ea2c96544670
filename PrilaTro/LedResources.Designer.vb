Option Strict On
Option Explicit On

' The LED images (My.Resources.LedResources), as the resource designer writes them from LedResources.resx.
Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module LedResources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PrilaTro.LedResources", GetType(LedResources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Red() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Red"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Green() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Green"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Black() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Black"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace

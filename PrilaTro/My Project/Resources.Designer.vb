Option Strict On
Option Explicit On

' The program's images (My.Resources.Resources), as the resource designer writes them from Resources.resx.
Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PrilaTro.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Plus16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Plus16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Minus16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Minus16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help24() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help24"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace

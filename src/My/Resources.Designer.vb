Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("TestTri.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property BkoK03() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BkoK03"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property BkoS01() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("BkoS01"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sail3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sail3"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

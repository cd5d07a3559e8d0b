Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the images in My\Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("RALTAREN.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Delete16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete16"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Lock() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Lock"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LockOpen() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LockOpen"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

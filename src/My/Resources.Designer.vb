Option Strict On
Option Explicit On


Namespace My.Resources

    ''' <summary>
    ''' The resources of src/My/Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Trash.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>
        ''' The turn arrow, 77 by 45.
        ''' </summary>
        Friend ReadOnly Property Arrow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Arrow"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace

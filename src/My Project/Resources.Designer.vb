Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The strongly typed resources of My Project/Resources.resx.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("SymeVia.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property SmallSymeViaLogo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SmallSymeViaLogo"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace

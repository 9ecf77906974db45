Option Strict On
Option Explicit On

Namespace My.Resources
    ''' <summary>
    ''' The program's own resources (My/Resources.resx): the cursors shown while relations are
    ''' moved or copied.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("QUAVOVIK.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property
    End Module
End Namespace

''' <summary>
''' Declares the viewer class; this declaration adds no members or behavior.
''' </summary>
Public Class frmViewer
End Class

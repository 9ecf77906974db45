''' <summary>
''' Declares the sample class, which defines no members or behavior here.
''' </summary>
Public Class sample

End Class

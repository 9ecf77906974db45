''' <summary>
''' Lists the open forms (filled by the caller); OK hands on the one chosen in ListForms.
''' </summary>
Public Class frmFormSelector
End Class

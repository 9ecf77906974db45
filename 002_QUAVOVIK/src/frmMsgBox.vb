''' <summary>
''' The program's message dialog (Utils.MyMessage): the caller shows the buttons and the icon it
''' needs and reads DialogResult.
''' </summary>
Public Class frmMsgBox
End Class

''' <summary>
''' The System-Administration window (Extras); an empty MDI child, since the program defines no
''' administration functions.
''' </summary>
Public Class frmSysadminMenu
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Name = "frmSysadminMenu"
        Me.Text = "System-Administration"
    End Sub
End Class

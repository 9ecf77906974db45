''' <summary>
''' Shows the program's name and version.
''' </summary>
Public Class frmAbout
    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblProgramm.Text = My.Application.Info.ProductName & vbCrLf & "Version " & My.Application.Info.Version.ToString
    End Sub
End Class

''' <summary>
''' Progress window whose ProgressBar1 the export form advances per exported item.
''' </summary>
Public Class frmFortschritt
    Private Sub frmFortschritt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class

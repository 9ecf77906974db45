''' <summary>
''' Start window with the program's name, shown in the main window while the program starts; it
''' closes itself after a few seconds.
''' </summary>
Public Class frmSplash
    Inherits System.Windows.Forms.Form

    Private WithEvents Timer1 As New Timer With {.Interval = 3000, .Enabled = True}

    Public Sub New()
        Me.Name = "frmSplash"
        Me.Text = "QUAVOVIK"
        Me.ClientSize = New Size(360, 120)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.Add(New Label With {.Text = "QUAVOVIK" & vbCrLf & "Version " & My.Application.Info.Version.ToString, .Dock = DockStyle.Fill,
                                        .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font(Font.FontFamily, 14)})
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Me.Close()
    End Sub
End Class

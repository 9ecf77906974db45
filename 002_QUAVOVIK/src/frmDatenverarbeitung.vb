''' <summary>
''' Log window for the import runs: callers fill txtResult and advance ProgressBar1 while processing
''' rows, then call ShowMessage for a final summary box.
''' </summary>
Public Class frmDatenverarbeitung
    Private Sub TSBtnQuit_Click(sender As Object, e As EventArgs) Handles TSBtnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows a warning or an information box, depending on whether any row failed.
    ''' </summary>
    Public Sub ShowMessage(ByVal ErrorsExist As Boolean)
        If ErrorsExist = True Then
            MsgBox("Verarbeitung mit Fehlern durchgeführt.", MsgBoxStyle.Exclamation)
        Else
            MsgBox("Verarbeitung fehlerfrei durchgeführt.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub frmDatenverarbeitung_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub

    ''' <summary>
    ''' Gives the log text box Ctrl+A (select all) and Ctrl+C (copy).
    ''' </summary>
    Private Sub txtResult_KeyDown(sender As Object, e As KeyEventArgs) Handles txtResult.KeyDown
        Select Case e.KeyCode
            Case Keys.A ' ctrl-a -> select all
                If e.Control Then txtResult.SelectAll()
            Case Keys.C ' ctrl-c -> copy
                If e.Control Then txtResult.Copy()
        End Select

    End Sub

    Private Sub txtResult_TextChanged(sender As Object, e As EventArgs) Handles txtResult.TextChanged

    End Sub
End Class

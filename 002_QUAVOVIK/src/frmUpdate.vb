''' <summary>
''' Dialog that shows an employee name and a checked list built from a DataTable. Each row becomes
''' one entry made from columns 2 and 3, checked when column 4 equals 1. Save returns OK, and Cancel
''' returns Abort.
''' </summary>
Public Class frmUpdate
    Dim ma As String
    Dim dt As DataTable

    Public Sub New()

        ' Dieser Aufruf ist für den Designer.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Public Sub New(ByVal Mitarbeiter As String, ByVal dt As DataTable)
        InitializeComponent()
        ma = Mitarbeiter
        Me.dt = dt

    End Sub

    Private Sub frmUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtMitarbeiter.Text = ma
        Dim s As String
        ' The table is only set through the two-argument constructor, so that constructor must be
        ' used before the form loads.
        For Each row In dt.Rows
            If row.item(4) = 1 Then
                s = row.item(2) & " - " & row.item(3)
                clb.Items.Add(s, True)
            Else
                s = row.item(2) & " - " & row.item(3)
                clb.Items.Add(s, False)
            End If
        Next

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Abort

        Me.Close()

    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Me.DialogResult = DialogResult.OK

        Me.Close()

    End Sub
End Class

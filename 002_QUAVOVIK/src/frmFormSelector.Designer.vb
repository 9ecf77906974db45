<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFormSelector
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ListForms = New System.Windows.Forms.ListBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnAbbruch = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ListForms
        '
        Me.ListForms.Location = New System.Drawing.Point(12, 12)
        Me.ListForms.Name = "ListForms"
        Me.ListForms.Size = New System.Drawing.Size(260, 160)
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(116, 182)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Text = "OK"
        '
        'btnAbbruch
        '
        Me.btnAbbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbruch.Location = New System.Drawing.Point(197, 182)
        Me.btnAbbruch.Name = "btnAbbruch"
        Me.btnAbbruch.Text = "Abbrechen"
        '
        'frmFormSelector
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnAbbruch
        Me.ClientSize = New System.Drawing.Size(284, 216)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ListForms, Me.btnOK, Me.btnAbbruch})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmFormSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Formular auswählen"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents ListForms As System.Windows.Forms.ListBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnAbbruch As System.Windows.Forms.Button
End Class

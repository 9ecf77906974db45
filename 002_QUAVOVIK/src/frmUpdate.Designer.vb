<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdate
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMitarbeiter = New System.Windows.Forms.Label()
        Me.txtMitarbeiter = New System.Windows.Forms.Label()
        Me.clb = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.AutoSize = True
        Me.lblMitarbeiter.Location = New System.Drawing.Point(12, 36)
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        Me.lblMitarbeiter.Size = New System.Drawing.Size(59, 13)
        Me.lblMitarbeiter.TabIndex = 0
        Me.lblMitarbeiter.Text = "Mitarbeiter:"
        '
        'txtMitarbeiter
        '
        Me.txtMitarbeiter.AutoSize = True
        Me.txtMitarbeiter.Location = New System.Drawing.Point(77, 36)
        Me.txtMitarbeiter.Name = "txtMitarbeiter"
        Me.txtMitarbeiter.Size = New System.Drawing.Size(39, 13)
        Me.txtMitarbeiter.TabIndex = 1
        Me.txtMitarbeiter.Text = "Label2"
        '
        'clb
        '
        Me.clb.FormattingEnabled = True
        Me.clb.Location = New System.Drawing.Point(12, 82)
        Me.clb.Name = "clb"
        Me.clb.Size = New System.Drawing.Size(279, 94)
        Me.clb.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(244, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Mitarbeiter mit mehreren Berechtigungszuteilungen"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(12, 191)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "&Speichern"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(216, 191)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Abbruch"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 230)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.clb)
        Me.Controls.Add(Me.txtMitarbeiter)
        Me.Controls.Add(Me.lblMitarbeiter)
        Me.Name = "frmUpdate"
        Me.Text = "Datenupdate"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblMitarbeiter As Label
    Friend WithEvents txtMitarbeiter As Label
    Friend WithEvents clb As CheckedListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnSave As Button
    Friend WithEvents btnCancel As Button
End Class

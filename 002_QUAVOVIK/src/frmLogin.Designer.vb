<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.lblBitteAnmelden = New System.Windows.Forms.Label()
        Me.cbMitarbeiter = New System.Windows.Forms.ComboBox()
        Me.btnAbbruch = New System.Windows.Forms.Button()
        Me.btnAnmelden = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblBitteAnmelden
        '
        Me.lblBitteAnmelden.Location = New System.Drawing.Point(12, 9)
        Me.lblBitteAnmelden.Name = "lblBitteAnmelden"
        Me.lblBitteAnmelden.Size = New System.Drawing.Size(136, 23)
        Me.lblBitteAnmelden.TabIndex = 3
        Me.lblBitteAnmelden.Text = "Bitte melden Sie sich an"
        '
        'cbMitarbeiter
        '
        Me.cbMitarbeiter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbMitarbeiter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbMitarbeiter.FormattingEnabled = True
        Me.cbMitarbeiter.Location = New System.Drawing.Point(15, 35)
        Me.cbMitarbeiter.Name = "cbMitarbeiter"
        Me.cbMitarbeiter.Size = New System.Drawing.Size(257, 21)
        Me.cbMitarbeiter.TabIndex = 4
        '
        'btnAbbruch
        '
        Me.btnAbbruch.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnAbbruch.Location = New System.Drawing.Point(158, 76)
        Me.btnAbbruch.Name = "btnAbbruch"
        Me.btnAbbruch.Size = New System.Drawing.Size(104, 24)
        Me.btnAbbruch.TabIndex = 6
        Me.btnAbbruch.Text = "&Abbruch"
        '
        'btnAnmelden
        '
        Me.btnAnmelden.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnAnmelden.Location = New System.Drawing.Point(14, 76)
        Me.btnAnmelden.Name = "btnAnmelden"
        Me.btnAnmelden.Size = New System.Drawing.Size(104, 24)
        Me.btnAnmelden.TabIndex = 5
        Me.btnAnmelden.Text = "&Anmelden"
        '
        'frmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(308, 129)
        Me.Controls.Add(Me.btnAbbruch)
        Me.Controls.Add(Me.btnAnmelden)
        Me.Controls.Add(Me.cbMitarbeiter)
        Me.Controls.Add(Me.lblBitteAnmelden)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzerauswahl"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblBitteAnmelden As System.Windows.Forms.Label
    Friend WithEvents cbMitarbeiter As System.Windows.Forms.ComboBox
    Friend WithEvents btnAbbruch As System.Windows.Forms.Button
    Friend WithEvents btnAnmelden As System.Windows.Forms.Button
End Class

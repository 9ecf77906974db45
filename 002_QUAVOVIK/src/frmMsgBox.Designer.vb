<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMsgBox
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.imgCritical = New System.Windows.Forms.PictureBox()
        Me.imgExclamation = New System.Windows.Forms.PictureBox()
        Me.imgInformation = New System.Windows.Forms.PictureBox()
        Me.imgQuestion = New System.Windows.Forms.PictureBox()
        Me.txtmsg = New System.Windows.Forms.Label()
        Me.btnYes = New System.Windows.Forms.Button()
        Me.btnno = New System.Windows.Forms.Button()
        Me.btnAbbruch = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'imgCritical, imgExclamation, imgInformation, imgQuestion (one place, one shown)
        '
        Me.imgCritical.Image = System.Drawing.SystemIcons.Error.ToBitmap()
        Me.imgExclamation.Image = System.Drawing.SystemIcons.Exclamation.ToBitmap()
        Me.imgInformation.Image = System.Drawing.SystemIcons.Information.ToBitmap()
        Me.imgQuestion.Image = System.Drawing.SystemIcons.Question.ToBitmap()
        For Each img In {Me.imgCritical, Me.imgExclamation, Me.imgInformation, Me.imgQuestion}
            img.Location = New System.Drawing.Point(12, 12)
            img.Size = New System.Drawing.Size(32, 32)
        Next
        '
        'txtmsg
        '
        Me.txtmsg.Location = New System.Drawing.Point(56, 12)
        Me.txtmsg.Name = "txtmsg"
        Me.txtmsg.Size = New System.Drawing.Size(330, 80)
        '
        'btnYes, btnno, btnAbbruch, btnOK
        '
        Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnYes.Text = "Ja"
        Me.btnno.DialogResult = System.Windows.Forms.DialogResult.No
        Me.btnno.Text = "Nein"
        Me.btnAbbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAbbruch.Text = "Abbrechen"
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Text = "OK"
        Me.btnYes.Name = "btnYes"
        Me.btnno.Name = "btnno"
        Me.btnAbbruch.Name = "btnAbbruch"
        Me.btnOK.Name = "btnOK"
        Me.FlowButtons.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnYes, Me.btnno, Me.btnAbbruch})
        Me.FlowButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FlowButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowButtons.Height = 36
        '
        'frmMsgBox
        '
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(400, 140)
        Me.Controls.Add(Me.txtmsg)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.imgCritical, Me.imgExclamation, Me.imgInformation, Me.imgQuestion})
        Me.Controls.Add(Me.FlowButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMsgBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "QUAVOVIK"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents imgCritical As System.Windows.Forms.PictureBox
    Friend WithEvents imgExclamation As System.Windows.Forms.PictureBox
    Friend WithEvents imgInformation As System.Windows.Forms.PictureBox
    Friend WithEvents imgQuestion As System.Windows.Forms.PictureBox
    Friend WithEvents txtmsg As System.Windows.Forms.Label
    Friend WithEvents btnYes As System.Windows.Forms.Button
    Friend WithEvents btnno As System.Windows.Forms.Button
    Friend WithEvents btnAbbruch As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents FlowButtons As New System.Windows.Forms.FlowLayoutPanel
End Class

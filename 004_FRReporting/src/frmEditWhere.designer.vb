<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditWhere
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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditWhere))
      Me.Editor = New System.Windows.Forms.RichTextBox
      Me.Button1 = New System.Windows.Forms.Button
      Me.SuspendLayout()
      '
      'Editor
      '
      Me.Editor.Location = New System.Drawing.Point(12, 12)
      Me.Editor.Name = "Editor"
      Me.Editor.Size = New System.Drawing.Size(646, 168)
      Me.Editor.TabIndex = 0
      Me.Editor.Text = ""
      '
      'Button1
      '
      Me.Button1.Location = New System.Drawing.Point(12, 186)
      Me.Button1.Name = "Button1"
      Me.Button1.Size = New System.Drawing.Size(75, 23)
      Me.Button1.TabIndex = 1
      Me.Button1.Text = "Speichern"
      Me.Button1.UseVisualStyleBackColor = True
      '
      'frmEditWhere
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(670, 222)
      Me.Controls.Add(Me.Button1)
      Me.Controls.Add(Me.Editor)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.Name = "frmEditWhere"
      Me.Text = "Edit Where-Klausel"
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents Editor As System.Windows.Forms.RichTextBox
   Friend WithEvents Button1 As System.Windows.Forms.Button
End Class

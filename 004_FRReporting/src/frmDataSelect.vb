''' <summary>
''' Dialog for picking one value from the C1Daten grid: on load the first display column gets zero
''' width, so it is hidden, yet a double-click still stores that row's first-column value in
''' SelectedValue, sets DialogResult to OK and closes. A mouse-down first moves the grid's current
''' row to the row under the pointer, so the double-click reads the clicked row. The quit button
''' closes without setting either.
''' </summary>
Public Class frmDataSelect
   Private m_selectedvalue As String
   Public Property SelectedValue() As String
      Get
         Return m_selectedvalue
      End Get
      Set(ByVal value As String)
         m_selectedvalue = value
      End Set
   End Property
   Private Sub frmDataSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Me.C1Daten.Splits(0).DisplayColumns(0).Width = 0
   End Sub
   Private Sub C1Daten_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1Daten.DoubleClick
      Me.SelectedValue = Me.C1Daten.Columns(0).Value
      Me.DialogResult = Windows.Forms.DialogResult.OK
      Me.Close()
   End Sub
   Private Sub C1Beziehungen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles C1Daten.MouseDown
      Me.C1Daten.Bookmark = Me.C1Daten.RowContaining(e.Y)
   End Sub
   Private Sub TSBtnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnQuit.Click
      Me.Close()
   End Sub

End Class

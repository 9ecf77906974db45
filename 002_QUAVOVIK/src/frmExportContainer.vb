' Gathers export entries raised by the shared event handler and exports them as one combined
' table. Each Export_Vorbereiten_Clicked event adds a list row of type, label and key. Exporting
' fetches a table per row from the data class and merges all rows into one DataSet table while
' stepping a progress window. It then opens a report form with that DataSet and the temp file
' path.
Imports System.Windows.Forms

Public Class frmExportContainer


    Private WithEvents evh As _Generic_Event_Handler.Generic_Event_Handler = Globals.Generic_Event_Handler


#Region "Proceduren"

#End Region

    Private Sub frmExportContainer_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub evh_Export_Vorbereiten_Clicked(Type As String, Bezeichnung As String, Keyvalue As String) Handles evh.Export_Vorbereiten_Clicked
        Dim stra As String() = New String(3) {}
        stra(0) = Type
        stra(1) = Bezeichnung
        stra(2) = Keyvalue
        Dim vItem As New ListViewItem(stra)
        ListView1.Items.Add(vItem)
    End Sub

    Private Sub frmExportContainer_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Each column takes a third of the width; for a 601 px list, 601/3 = 200.33 rounds to 200.
        ListView1.Columns(0).Width = CInt(ListView1.Width / 3)
        ListView1.Columns(1).Width = CInt(ListView1.Width / 3)
        ListView1.Columns(2).Width = CInt(ListView1.Width / 3)
    End Sub

    Private Sub frmExportContainer_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Globals.ExcelExport_Form_exists = False
    End Sub

    Private Sub TSBtnQuit_Click(sender As Object, e As EventArgs) Handles TSBtnQuit.Click
        Globals.ExcelExport_Form_exists = False
        Me.Close()
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        'angezeigte Daten in DataSet speichern
        Dim frmm As frmFortschritt = New frmFortschritt()
        frmm.Show()

        frmm.ProgressBar1.Value = 0
        frmm.ProgressBar1.Maximum = ListView1.Items.Count

        Dim DataSet_to_export = New DataSet
        Dim dc As New _DataClass.DataClass

        DataSet_to_export.Tables.Clear()
        ' i marks the first item, whose table is copied to set up the DataSet's single table;
        ' later items only add rows to it.
        Dim i = 1
        For Each itm As ListViewItem In ListView1.Items
            frmm.ProgressBar1.Value = frmm.ProgressBar1.Value + 1
            ' Lets the progress window repaint while the loop runs on the UI thread.
            Application.DoEvents()
            Dim dat As DataTable = New DataTable
            ' The third column holds the key, which must parse as an integer or CInt throws.
            dat = dc.Get_Data_for_ExcelExport(itm.SubItems(0).Text, CInt(itm.SubItems(2).Text))

            If i = 1 Then
                DataSet_to_export.Tables.Add(dat.Copy)
            Else
                For Each rw As DataRow In dat.Rows
                    DataSet_to_export.Tables(0).ImportRow(rw)
                Next
            End If
            i += 1
        Next
        'DataSet und Dateipfad an FR übergeben

        Dim vfr As _FRReporting.frmAuswertung = New _FRReporting.frmAuswertung("ExcelExport", DataSet_to_export, Globals.clsapplication.sTmp_filepath.Value)
        vfr.MdiParent = Me.MdiParent
        vfr.Show()

        frmm.Close()
        frmm.Dispose()
    End Sub
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        ListView1.Items.Clear()
    End Sub
End Class

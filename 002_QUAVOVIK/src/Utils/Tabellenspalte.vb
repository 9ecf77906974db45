Imports System.Data.SqlClient

Namespace Utils
    ''' <summary>
    ''' Column titles of the grids, per table, from the table Tabellenspalte.
    ''' </summary>
    Public Class Tabellenspalte

        ''' <summary>
        ''' Gives each grid column of the table that has a title in the database that title; the
        ''' others keep their column name.
        ''' </summary>
        Public Sub Spaltentitel_aktualisieren(ByVal grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, ByVal Tabellenname As String, ByVal dt As DataTable, ByVal Aktualisieren As Boolean)
            Dim titel As New DataTable
            Using cmd As New SqlCommand("dbo.[sp_get_tabellenspalten]", conn.scoDBConnection)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("@Tabellenname", Tabellenname)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(titel)
                End Using
            End Using
            For Each row As DataRow In titel.Rows
                If dt.Columns.Contains(row("Spaltenname")) Then grid.Columns(row("Spaltenname").ToString).Caption = row("Spaltentitel").ToString
            Next
        End Sub
    End Class
End Namespace

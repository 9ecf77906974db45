Namespace Global.MyNameSpace
    ''' <summary>
    ''' Reads a delimited text file into a table: with a header row its fields name the columns,
    ''' values may stand in double quotes ("" for a quote inside).
    ''' </summary>
    Public Class CSVDataAdapter
        Private ReadOnly Dateiname As String
        Private ReadOnly Kopfzeile As Boolean
        Private ReadOnly Trennzeichen As Char

        Public Sub New(ByVal Dateiname As String, ByVal Kopfzeile As Boolean, ByVal Trennzeichen As Char)
            Me.Dateiname = Dateiname
            Me.Kopfzeile = Kopfzeile
            Me.Trennzeichen = Trennzeichen
        End Sub

        ''' <summary>
        ''' Adds the file as a new table to the DataSet.
        ''' </summary>
        Public Sub Fill(ByVal ds As DataSet)
            ' The table name is the file name without folder and extension, e.g. daten.csv gives
            ' daten. Adding a second table of that name to the same DataSet throws.
            Dim Tabelle As New DataTable(IO.Path.GetFileNameWithoutExtension(Dateiname))
            ' The whole file is read at once in the system's default code page. Lines that are
            ' empty or only whitespace are dropped before splitting, and each remaining line is
            ' split on its own.
            Dim zeilen As List(Of List(Of String)) = IO.File.ReadAllLines(Dateiname, System.Text.Encoding.Default).Where(Function(z) z.Trim <> "").Select(AddressOf Zerlegen).ToList()
            ' Width is the longest row, e.g. rows of 3 and 5 fields give 5 columns; an empty file
            ' gives none.
            Dim breite As Integer = If(zeilen.Count = 0, 0, zeilen.Max(Function(f) f.Count))
            For c As Integer = 0 To breite - 1
                ' Header cells name the first columns and the rest are numbered, e.g. a 3-field
                ' header in a 5-wide file gives Spalte4 and Spalte5.
                Tabelle.Columns.Add(If(Kopfzeile AndAlso c < zeilen(0).Count, zeilen(0)(c), "Spalte" & (c + 1)))
            Next
            For Each felder As List(Of String) In zeilen.Skip(If(Kopfzeile, 1, 0))
                Tabelle.Rows.Add(felder.ToArray())
            Next
            ds.Tables.Add(Tabelle)
        End Sub

        Private Function Zerlegen(ByVal zeile As String) As List(Of String)
            Dim felder As New List(Of String)
            Dim feld As New System.Text.StringBuilder
            Dim inQuote As Boolean = False
            For i As Integer = 0 To zeile.Length - 1
                Dim c As Char = zeile(i)
                ' Inside quotes, a doubled quote stands for one, so the quoted text a""b yields
                ' a"b, and i is advanced past the second quote.
                If c = """"c AndAlso inQuote AndAlso i + 1 < zeile.Length AndAlso zeile(i + 1) = """"c Then
                    feld.Append(c)
                    i += 1
                ElseIf c = """"c Then
                    inQuote = Not inQuote
                ElseIf c = Trennzeichen AndAlso Not inQuote Then
                    felder.Add(feld.ToString)
                    feld.Clear()
                Else
                    feld.Append(c)
                End If
            Next
            ' The last field is added after the loop, so a;b; with ; as separator yields three
            ' fields, the last one empty.
            felder.Add(feld.ToString)
            Return felder
        End Function
    End Class
End Namespace

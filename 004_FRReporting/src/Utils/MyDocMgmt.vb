' Moves whole files between the local disk and SQL Server tables as byte arrays: grid layouts in
' profil, documents in Dokument, report files in AuswertungRptDatei and architecture files in
' ApplikationArchitektur. Each save reads the file into memory, fills a DataSet with the row for
' the given key, then inserts a new row or changes the first one, and writes it back through the
' adapter. Each load fills the row, writes its blob to a file (normally under Globals.TmpFilepath)
' and returns or uses that path. All methods share Globals.sConnectionString, and the saves stamp
' Globals.Mitarbeiternr where a column takes it.
Imports System.Data.SqlClient
Imports System.IO


Namespace Utils
Public Class MyDocMgmt

    ''' <summary>
    ''' Stores a grid's layout for a profile. The layout goes to a file first, and that file's bytes
    ''' then go to the profile row. Returns False after showing the database error, and True
    ''' otherwise.
    ''' </summary>
    Public Function Save_LayoutFile(ByRef c1data As C1.Win.C1TrueDBGrid.C1TrueDBGrid, GridNo As Integer, Profilnr As Integer) As Boolean
        ' Str$ puts a leading blank before a positive number, so Trim is needed. Profilnr 12 and
        ' GridNo 1 give TmpFilepath + "121.lyt", the same name Get_Layout looks for.
        Dim filename As String = Globals.TmpFilepath + Trim(Str$(Profilnr)) + Trim(Str(GridNo)) + ".lyt"
        c1data.SaveLayout(filename)

        Dim cnAdo As New SqlConnection
        Dim daMaster As New SqlDataAdapter("select * from profil where profilnr = " & Str$(Profilnr), cnAdo)
        ' The builder derives INSERT and UPDATE commands from the SELECT. Without it,
        ' daMaster.Update further down has no command to send the new or changed row.
        Dim cmMaster As New SqlCommandBuilder(daMaster)
        Dim ds As New DataSet

        Dim fstream As New FileStream(filename, FileMode.OpenOrCreate, FileAccess.Read)
        Dim bData(fstream.Length) As Byte
        fstream.Read(bData, 0, fstream.Length)
        fstream.Close()


        Try
            cnAdo.ConnectionString = Globals.sConnectionString
            cnAdo.Open()
            daMaster.Fill(ds, "profil")
            ' No profile row yet, so one is inserted; otherwise the first returned row is
            ' overwritten.
            If ds.Tables(0).Rows.Count = 0 Then
                Dim MyRow As DataRow
                MyRow = ds.Tables(0).NewRow

                ' Column 1 gets the current employee number and column 2 an empty string; both are
                ' set only on insert.
                MyRow(1) = Globals.Mitarbeiternr
                MyRow(2) = ""
                ' Only GridNo 1 has a blob column (index 3); any other grid number saves a row
                ' without layout bytes.
                Select Case GridNo
                    Case 1
                        MyRow(3) = bData
                End Select

                ds.Tables(0).Rows.Add(MyRow)

                daMaster.Update(ds, "profil")
            Else
                'Update

                Dim MyRow As DataRow

                MyRow = ds.Tables(0).Rows(0)
                Select Case GridNo
                    Case 1
                        MyRow(3) = bData
                End Select

                daMaster.Update(ds, "profil")

            End If



        Catch ex As Exception
            ' Database failures are shown to the user and reported as False; file read errors
            ' above the Try are not caught here.
            MsgBox(ex.Message)
            Return False

        End Try
        fstream = Nothing
        cmMaster = Nothing
        '--------------------------- clear memory
        ds = Nothing
        daMaster = Nothing
        cnAdo.Close()
        cnAdo = Nothing


        Return True

    End Function

    ''' <summary>
    ''' Restores a layout file from column 3 of the profile row. Any failure returns False: no row
    ''' (Rows(0) throws), a GridNo other than 1 (bData stays Nothing), or a write error.
    ''' </summary>
    Private Function Get_Layoutfile_from_db(filename As String, GridNo As Integer, Profilnr As Integer) As Boolean
        Dim cnAdo As New SqlConnection
        Dim daMaster As New SqlDataAdapter("Select * From profil where profilnr=" & Str$(Profilnr), cnAdo)
        Dim cmMaster As New SqlCommandBuilder(daMaster)
        Dim ds As New DataSet

        Try
            cnAdo.ConnectionString = Globals.sConnectionString
            cnAdo.Open()
            daMaster.Fill(ds, "docs")
            Dim MyRow As DataRow
            MyRow = ds.Tables(0).Rows(0)

            Dim bData() As Byte
            Select Case GridNo
                Case 1
                    bData = MyRow(3)
            End Select


            Dim bDataCount As Long = UBound(bData)


            Dim fstream As New FileStream(filename, FileMode.OpenOrCreate, FileAccess.Write)
            fstream.Write(bData, 0, bDataCount)
            fstream.Close()

            fstream = Nothing

            Return True

        Catch ex As Exception
            Return False
        Finally
            cnAdo.Close()
        End Try


    End Function


    ''' <summary>
    ''' Loads a grid layout and prefers the cached temp file. The database is only read when no file
    ''' exists yet, and its bytes then become that cached file.
    ''' </summary>
    Public Function Get_Layout(ByRef c1data As C1.Win.C1TrueDBGrid.C1TrueDBGrid, GridNo As Integer, Profilnr As Integer) As Boolean
        Dim filename As String = Globals.TmpFilepath + Trim(Str$(Profilnr)) + Trim(Str(GridNo)) + ".lyt"
        Dim bresult As Boolean
        ' A cached file wins even if the database holds a newer layout for this profile.
        If System.IO.File.Exists(filename) = True Then c1data.LoadLayout(filename) : Return True
        bresult = Get_Layoutfile_from_db((filename), GridNo, Profilnr)
        If bresult = True Then c1data.LoadLayout(filename) : Return True
        Return False
    End Function

#Region "REPORT Dateien"

    ''' <summary>
    ''' Replaces the stored content (column 16) of an existing document. An unknown Dokumentnr
    ''' returns False without inserting anything.
    ''' </summary>
    Public Function Save_Document(Dokumentnr As Integer, Filename As String) As Boolean

        Dim cnAdo As New SqlConnection
        Dim daMaster As New SqlDataAdapter("select * from dokument where dokumentnr =" & Str$(Dokumentnr), cnAdo)
        Dim cmMaster As New SqlCommandBuilder(daMaster)
        Dim ds As New DataSet


        Dim fstream As New FileStream(Filename, FileMode.OpenOrCreate, FileAccess.Read)
        Dim bData(fstream.Length) As Byte
        fstream.Read(bData, 0, fstream.Length)
        fstream.Close()


        Try
            cnAdo.ConnectionString = Globals.sConnectionString
            cnAdo.Open()
            daMaster.Fill(ds, "Dokument")
            If ds.Tables(0).Rows.Count = 0 Then
                'Insert
                Return False
            Else
                'Update

                Dim MyRow As DataRow
                MyRow = ds.Tables(0).Rows(0)
                MyRow(16) = bData

                daMaster.Update(ds, "Dokument")


            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False

        End Try
        fstream = Nothing
        cmMaster = Nothing
        '--------------------------- clear memory
        ds = Nothing
        daMaster = Nothing
        cnAdo.Close()
        cnAdo = Nothing

        Return True

    End Function




    ''' <summary>
    ''' Returns a path the document can be opened from, or "" on any error. How the path is found
    ''' depends on the row's Speichertypnr.
    ''' </summary>
    Public Function Get_Dokument(DokumentNr As Integer) As String
        Dim fname As String = Globals.TmpFilepath
        ' Ensures a trailing separator, so the stored file name in column 6 can be appended
        ' directly.
        If Right(fname, 1) <> "\" Then
            fname += "\"
        End If


        Dim cnAdo As New SqlConnection
        Dim daMaster As New SqlDataAdapter("Select * From Dokument where DokumentNr=" & Str$(DokumentNr), cnAdo)
        Dim cmMaster As New SqlCommandBuilder(daMaster)
        Dim ds As New DataSet
        Dim MyRow As DataRow


        Try
            cnAdo.ConnectionString = Globals.sConnectionString
            cnAdo.Open()
            daMaster.Fill(ds, "Dokument")

            MyRow = ds.Tables(0).Rows(0)

            ' Type 1 keeps the content in the database and extracts it to the temp folder. Every
            ' other type returns the stored original path unchanged, without checking that it
            ' exists.
            Select Case MyRow("Speichertypnr")


                Case 1 'Datenbank Dokument
                    Dim bData() As Byte = MyRow(16)
                    Dim bDataCount As Long = UBound(bData)
                    '--------------------  kein Pfad (Documentnames als GUID)
                    fname = fname + MyRow(6)

                    ' FileMode.Create truncates an existing file of the same name, so a repeated
                    ' call overwrites the earlier extract.
                    Dim fstream As New FileStream(fname, FileMode.Create, FileAccess.Write)
                    fstream.Write(bData, 0, bDataCount)
                    fstream.Close()
                    fstream = Nothing

                Case 2 'als copy im directory
                    fname = MyRow("OriginalFilename_incl_Path")

                Case 3 'eigener Netzwerk Folder
                    fname = MyRow("OriginalFilename_incl_Path")
                Case Else

                    fname = MyRow("OriginalFilename_incl_Path")
            End Select



        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            ' The empty string is the failure signal that Show_Document tests for.
            Return ""

        Finally
            cnAdo.Close()
            cnAdo = Nothing

        End Try

        '--------------------------- clear memory
        cmMaster = Nothing
        ds = Nothing
        daMaster = Nothing
        Return fname

    End Function

    ''' <summary>
    ''' Resolves the document through Get_Dokument and opens it; False only when no path could be
    ''' found.
    ''' </summary>
    Public Function Show_Document(Dokumentnr As Integer) As Boolean
        Dim fname As String = Get_Dokument(Dokumentnr)

        If fname <> "" Then
            OpenSystemFile(fname)
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Hands the path to Process.Start. An empty name skips the call, and the result stays at the
    ''' default False.
    ''' </summary>
    Public Function OpenSystemFile(sFileName As String) As Boolean

        If Len(sFileName) > 0 Then
            Process.Start(sFileName)
            OpenSystemFile = True

        End If

    End Function

#End Region

    ''' <summary>
    ''' Saves a report file under its evaluation number and returns its bare file name, or "" on a
    ''' database error. The bare name is stored in column 2 so that Get_RptDatei can rebuild a temp
    ''' path from it later.
    ''' </summary>
    Public Function Save_RptDatei(Auswertungnr As Integer, AuswertungName As String) As String

        Dim filename As String = AuswertungName

        Dim cnAdo As New SqlConnection
        Dim daMaster As New SqlDataAdapter("select * from AuswertungRptDatei where AuswertungDateiNr = " & Str$(Auswertungnr), cnAdo)
        Dim cmMaster As New SqlCommandBuilder(daMaster)
        Dim ds As New DataSet

        Dim fstream As New FileStream(filename, FileMode.OpenOrCreate, FileAccess.Read)
        Dim bData(fstream.Length) As Byte
        fstream.Read(bData, 0, fstream.Length)
        fstream.Close()


        Try
            cnAdo.ConnectionString = Globals.sConnectionString
            cnAdo.Open()
            daMaster.Fill(ds, "RptFile")
            If ds.Tables(0).Rows.Count = 0 Then
                'Insert

                Dim MyRow As DataRow
                MyRow = ds.Tables(0).NewRow


                MyRow(0) = Auswertungnr
                MyRow(1) = AuswertungName
                MyRow(2) = RptName(AuswertungName)
                MyRow(3) = bData
                ' Column 4 is written only on insert and column 5 on every save, so an update
                ' keeps the first timestamp and refreshes the second.
                MyRow(4) = Date.Now()
                MyRow(5) = Date.Now()
                MyRow(6) = Globals.Mitarbeiternr

                ds.Tables(0).Rows.Add(MyRow)

                daMaster.Update(ds, "RptFile")
            Else
                'Update

                Dim MyRow As DataRow

                MyRow = ds.Tables(0).Rows(0)


                MyRow(1) = AuswertungName
                MyRow(2) = RptName(AuswertungName)
                MyRow(3) = bData
                MyRow(5) = Date.Now()
                MyRow(6) = Globals.Mitarbeiternr

                daMaster.Update(ds, "RptFile")


            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""

        End Try
        fstream = Nothing
        cmMaster = Nothing
        '--------------------------- clear memory
        ds = Nothing
        daMaster = Nothing
        cnAdo.Close()
        cnAdo = Nothing

        ' Returns the name without directories, matching what was stored in column 2.
        Return RptName(AuswertungName)

    End Function

    ''' <summary>
    ''' Strips everything up to the last backslash. "C:\Rpt\Sales.rpt" has its last backslash at
    ''' position 7 of 16 characters, so the rightmost 9 remain: "Sales.rpt". A name without a
    ''' backslash comes back trimmed.
    ''' </summary>
    Public Function RptName(path As String) As String

        Dim s As String
        s = path
        Dim ss As Integer
        ss = InStrRev(s.Trim, "\")
        If ss = 0 Then
            Return s.Trim
        End If

        Dim fname As String = Right(s.Trim, Len(s.Trim) - ss)
        Return fname

    End Function

    ''' <summary>
    ''' Writes the stored report bytes to a file and returns its path, or "" when the row is missing
    ''' or the write fails.
    ''' </summary>
    Public Function Get_RptDatei(Auswertungnr As String, Optional fname As String = "") As String

        Dim cnAdo As New SqlConnection
        Dim daMaster As New SqlDataAdapter("select * from AuswertungRptDatei where AuswertungDateiNr = " & Str$(Auswertungnr), cnAdo)
        Dim cmMaster As New SqlCommandBuilder(daMaster)
        Dim ds As New DataSet
        Dim filename As String = ""


        Try
            cnAdo.ConnectionString = Globals.sConnectionString
            cnAdo.Open()
            daMaster.Fill(ds, "RptFile")


            Dim MyRow As DataRow
            MyRow = ds.Tables(0).Rows(0)
            ' The default target is the temp folder plus the bare name saved by Save_RptDatei.
            filename = Globals.TmpFilepath + "\" + MyRow(2).ToString

            ' A caller-supplied fname overrides the temp location completely.
            If fname <> "" Then filename = fname


            Dim bData() As Byte
            bData = MyRow(3)
            Dim bDataCount As Long = bData.Length

            ' Create truncates, so an older file at the same path is replaced rather than partly
            ' overwritten.
            Dim fstream As New FileStream(filename, FileMode.Create, FileAccess.Write)

            fstream.Write(bData, 0, bDataCount)
            fstream.Close()
            fstream = Nothing

        Catch ex As Exception
            Return ""

        End Try
        '--------------------------- clear memory
        cmMaster = Nothing
        ds = Nothing
        daMaster = Nothing
        cnAdo.Close()
        cnAdo = Nothing

        Return filename
    End Function


#Region "Applikationsarchitektur"
    ''' <summary>
    ''' Stores an application's architecture file in column 1, keyed by Applikationnr in column 0.
    ''' It inserts the row when none exists, otherwise it updates it.
    ''' </summary>
    Public Function Save_Architekturfile(Applikationnr As Integer, iFilename As String)

        Dim filename As String = iFilename


        Dim cnAdo As New SqlConnection
        Dim daMaster As New SqlDataAdapter("select * from ApplikationArchitektur where applikationnr = " & Str$(Applikationnr), cnAdo)
        Dim cmMaster As New SqlCommandBuilder(daMaster)
        Dim ds As New DataSet

        Dim fstream As New FileStream(filename, FileMode.OpenOrCreate, FileAccess.Read)
        Dim bData(fstream.Length) As Byte
        fstream.Read(bData, 0, fstream.Length)
        fstream.Close()


        Try
            cnAdo.ConnectionString = Globals.sConnectionString
            cnAdo.Open()
            daMaster.Fill(ds, "RptFile")
            If ds.Tables(0).Rows.Count = 0 Then
                'Insert

                Dim MyRow As DataRow
                MyRow = ds.Tables(0).NewRow


                MyRow(0) = Applikationnr

                MyRow(1) = bData

                ds.Tables(0).Rows.Add(MyRow)

                daMaster.Update(ds, "RptFile")
            Else
                'Update

                Dim MyRow As DataRow

                MyRow = ds.Tables(0).Rows(0)


                MyRow(1) = bData

                daMaster.Update(ds, "RptFile")


            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False

        End Try
        fstream = Nothing
        cmMaster = Nothing
        '--------------------------- clear memory
        ds = Nothing
        daMaster = Nothing
        cnAdo.Close()
        cnAdo = Nothing


    End Function

    ''' <summary>
    ''' Writes the stored architecture bytes to a file and returns its path, or "" when there is no
    ''' row or the write fails.
    ''' </summary>
    Public Function Get_Architekturfile(Applikationnr As String, Optional fname As String = "") As String

        Dim cnAdo As New SqlConnection
        Dim daMaster As New SqlDataAdapter("select * from ApplikationArchitektur where applikationnr = " & Str$(Applikationnr), cnAdo)
        Dim cmMaster As New SqlCommandBuilder(daMaster)
        Dim ds As New DataSet
        Dim filename As String = ""


        Try
            cnAdo.ConnectionString = Globals.sConnectionString
            cnAdo.Open()
            daMaster.Fill(ds, "RptFile")


            Dim MyRow As DataRow
            MyRow = ds.Tables(0).Rows(0)
            ' Every application extracts to the same fixed temp name unless fname is given, so a
            ' second call overwrites the first extract.
            filename = Globals.TmpFilepath + "\" + "architekturfile.xml"

            If fname <> "" Then filename = fname


            Dim bData() As Byte
            bData = MyRow(1)
            Dim bDataCount As Long = bData.Length

            Dim fstream As New FileStream(filename, FileMode.Create, FileAccess.Write)

            fstream.Write(bData, 0, bDataCount)
            fstream.Close()
            fstream = Nothing

        Catch ex As Exception
            Return ""

        End Try
        '--------------------------- clear memory
        cmMaster = Nothing
        ds = Nothing
        daMaster = Nothing
        cnAdo.Close()
        cnAdo = Nothing

        Return filename
    End Function


#End Region

End Class
End Namespace

' Reads and stores a window's saved width and height for the current employee number through one
' stored procedure, sp_getset_Windowsize, whose @fnkt parameter selects the action: 1 reads, 2
' writes. get_windowsize puts the result in the Width and height properties, which callers read
' afterwards. Both methods build the same five positional parameters, open their own connection
' from sConnectionString and release everything in Finally.
Imports System.Data.SqlClient

Public Class clsWindowHandling

    Private m_width As Int32
    Private m_height As Int32

    Public Property Width() As Integer
        Get
            Return m_width
        End Get
        Set(ByVal Value As Integer)
            m_width = Value
        End Set
    End Property
    Public Property height() As Integer
        Get
            Return m_height
        End Get
        Set(ByVal Value As Integer)
            m_height = Value
        End Set
    End Property

    Public Function get_windowsize(windowsnr As Integer)
        Dim workCommand As New SqlClient.SqlCommand
        Dim workConnection As New SqlClient.SqlConnection
        Dim workAdapter As New SqlClient.SqlDataAdapter("", workConnection)
        Dim workDataset As New DataSet
        With workCommand
            .CommandText = "sp_getset_Windowsize"
            .Parameters.Add("@WindowsNr", SqlDbType.VarChar, 255)
            .Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)
            .Parameters.Add("@fnkt", SqlDbType.Int, 4)
            .Parameters.Add("@width", SqlDbType.Int, 4)
            .Parameters.Add("@height", SqlDbType.Int, 4)

            'Setze die Parameter
            .Parameters(0).Value = windowsnr
            ' Parameters are addressed by index, so these positions must follow the Add order
            ' above.
            .Parameters(1).Value = clsmitarbeiter.iMitarbeiternr.Value
            .Parameters(2).Value = 1
            .Parameters(3).Value = 0
            .Parameters(4).Value = 0

            .CommandType = CommandType.StoredProcedure
            .Connection = workConnection
        End With
        Try
            With workConnection
                ' The connection string is set here, inside Try, so a bad string or an unreachable
                ' server falls into the Catch.
                .ConnectionString = sConnectionString
                .Open()
            End With
            'Füllen des Adapters
            workAdapter.SelectCommand = workCommand
            ' The connection is already open, so Fill leaves it open; Finally closes it.
            workAdapter.Fill(workDataset)

            Width = workDataset.Tables(0).Rows(0)("Width")
            height = workDataset.Tables(0).Rows(0)("Height")

        Catch ex As Exception
            'Fehlerbehandlung
            Width = 0
            height = 0
        Finally
            workConnection.Close()
            workAdapter.Dispose()
            workDataset.Dispose()
            workCommand.Dispose()
        End Try
    End Function

    Public Function set_Windowsize(windownr As Integer, width As Integer, height As Integer)
        Dim workCommand As New SqlClient.SqlCommand
        Dim workConnection As New SqlClient.SqlConnection
        Dim workAdapter As New SqlClient.SqlDataAdapter("", workConnection)
        Dim workDataset As New DataSet
        With workCommand
            .CommandText = "sp_getset_Windowsize"
            .Parameters.Add("@WindowsNr", SqlDbType.VarChar, 255)
            .Parameters.Add("@Mitarbeiternr", SqlDbType.Int, 4)
            .Parameters.Add("@fnkt", SqlDbType.Int, 4)
            .Parameters.Add("@width", SqlDbType.Int, 4)
            .Parameters.Add("@height", SqlDbType.Int, 4)


            'Setze die Parameter
            .Parameters(0).Value = windownr
            .Parameters(1).Value = clsmitarbeiter.iMitarbeiternr.Value
            .Parameters(2).Value = 2
            .Parameters(3).Value = width
            .Parameters(4).Value = height

            .CommandType = CommandType.StoredProcedure
            .Connection = workConnection
        End With
        Try
            With workConnection
                .ConnectionString = sConnectionString
                .Open()
            End With
            'Füllen des Adapters
            workAdapter.SelectCommand = workCommand
            workAdapter.Fill(workDataset)

        Catch ex As Exception
            'Fehlerbehandlung  Message
            MsgBox(ex.Message)
        Finally
            workConnection.Close()
            workAdapter.Dispose()
            workDataset.Dispose()
            workCommand.Dispose()
        End Try
    End Function

End Class

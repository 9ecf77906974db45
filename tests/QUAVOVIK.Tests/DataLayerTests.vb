Imports System.Data.SqlTypes
Imports _DataClass.DB

''' <summary>
''' The 001 wrappers as the program uses them, over the SQL Server stand-in and the database
''' loaded from db/. Mitarbeiter 1 of the configuration rows is the current user.
''' </summary>
Public Class DataLayerTests

    ''' <summary>
    ''' xUnit makes a new instance for every test, so this constructor connects the test database
    ''' before each test runs.
    ''' </summary>
    Public Sub New()
        TestDatabase.Connect()
    End Sub

    <Fact>
    Public Sub Plattform_Add_New_Save_Data_and_Get_Data_round_trip_with_the_Mutierer_text()
        Dim neu As New Plattform
        ' Add_New returns the new row's key before any field is set. The key is kept so that a
        ' fresh object can read the row back after this one is disposed.
        Dim key = neu.Add_New()
        neu.sBezeichnung = "Linux"
        neu.sBeschreibung = "Plattform für Server"
        neu.Save_Data()
        neu.Dispose()

        Dim gelesen As New Plattform
        gelesen.Get_Data(key)

        Assert.Equal(key, gelesen.Get_Keyvalue())
        Assert.Equal("Linux", gelesen.sBezeichnung.Value)
        Assert.Equal("Plattform für Server", gelesen.sBeschreibung.Value)
        ' Fields that were not set before Save_Data come back with defaults: the row is active and
        ' has no parent.
        Assert.True(gelesen.bAktiv.Value)
        Assert.True(gelesen.iParentID.IsNull)
        ' MutiererText is a display text for the user who saved the row. It is not a field that
        ' the test sets.
        Assert.Equal("Administrator QUAVOVIK, admin", gelesen.MutiererText)
    End Sub

    <Fact>
    Public Sub Delete_Data_keeps_the_row_but_marks_it_inactive()
        Dim server As New Server
        Dim key = server.Add_New()
        server.Dispose()

        ' Delete_Data needs only the key, so a fresh Server object is enough. The row can still be
        ' read afterwards, with bAktiv false.
        Call New Server().Delete_Data(key)

        Dim gelesen As New Server
        gelesen.Get_Data(key)
        Assert.Equal(key, gelesen.iServerNr.Value)
        Assert.False(gelesen.bAktiv.Value)
    End Sub

    <Fact>
    Public Sub Relation_Update_Data_inserts_a_link_under_the_key_of_the_inserted_row_and_unchecked_deactivates_it()
        Dim zuordnung As New Personal_FunktionStelle
        ' Key -1 makes Update_Data insert a new link. The inserted row's key is then read from the
        ' same object through Get_KeyValue.
        zuordnung.Update_Data(-1, 11, 22, True)
        Dim key = zuordnung.Get_KeyValue()

        Dim gelesen As New Personal_FunktionStelle
        gelesen.Get_Data(key)
        Assert.Equal(11, gelesen.iPersonalNr.Value)
        Assert.Equal(22, gelesen.iFunktionStelleNr.Value)
        Assert.True(gelesen.bAktiv.Value)

        ' Passing the existing key with False updates that link in place instead of inserting one,
        ' and the link becomes inactive.
        Call New Personal_FunktionStelle().Update_Data(key, 11, 22, False)
        gelesen.Get_Data(key)
        Assert.False(gelesen.bAktiv.Value)
    End Sub

    <Fact>
    Public Sub Relation_Create_Copy_gets_a_new_key_and_keeps_both_linked_numbers()
        Dim zuordnung As New Personal_Plattform
        Dim key = zuordnung.Add_New()
        ' The two linked numbers set here are read back below as iPersonalNr and iPlattformNr.
        zuordnung.Set_ObjektNr1(5)
        zuordnung.Set_ObjektNr2(6)
        zuordnung.Save_Data()

        ' Create_Copy returns the key of a new row copied from the given row. The key differs from
        ' the source key, and both linked numbers are kept.
        Dim kopie = New Personal_Plattform().Create_Copy(key)

        Dim gelesen As New Personal_Plattform
        gelesen.Get_Data(kopie)
        Assert.NotEqual(key, kopie)
        Assert.Equal(kopie, gelesen.Get_KeyValue())
        Assert.Equal(5, gelesen.iPersonalNr.Value)
        Assert.Equal(6, gelesen.iPlattformNr.Value)
    End Sub

    <Fact>
    Public Sub A_procedure_error_reaches_the_caller_with_the_database_message()
        Dim plattform As New Plattform
        plattform.Add_New()
        ' A null aktiv value makes the database call inside Save_Data fail.
        plattform.bAktiv = SqlBoolean.Null

        Dim fehler = Assert.Throws(Of Exception)(Sub() plattform.Save_Data())

        ' The wrapper throws a plain Exception with its own class::method text. It keeps the
        ' SqlException as InnerException, and that message names the failing column.
        Assert.Equal("clsPlattform::Update::Error occured.", fehler.Message)
        Assert.IsType(Of SqlClient.SqlException)(fehler.InnerException)
        Assert.Contains("aktiv", fehler.InnerException.Message)
    End Sub

End Class

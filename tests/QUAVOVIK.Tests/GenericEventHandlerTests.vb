Imports _Generic_Event_Handler

''' <summary>
''' Four handlers attached with Handles each append one entry to calls. The order and arguments of
''' all raised events can then be checked as a single list.
''' </summary>
Public Class GenericEventHandlerTests

    Private WithEvents evh As New Generic_Event_Handler
    Private ReadOnly calls As New List(Of String)

    Private Sub First(keyvalue As Integer, treehandle As Integer) Handles evh.Struktur_Changed
        calls.Add("first " & keyvalue)
    End Sub

    Private Sub Second(keyvalue As Integer, treehandle As Integer) Handles evh.Struktur_Changed
        calls.Add("second " & keyvalue)
    End Sub

    Private Sub Created(Keyvalue As Integer, Parentid As Integer, parentform As Object) Handles evh.MainObject_Created
        calls.Add("created " & Keyvalue & " " & Parentid & " " & parentform.ToString())
    End Sub

    Private Sub Export(Type As String, Bezeichnung As String, Keyvalue As String) Handles evh.Export_Vorbereiten_Clicked
        calls.Add("export " & Type & " " & Bezeichnung & " " & Keyvalue)
    End Sub

    <Fact>
    Public Sub Fire_raises_the_event_to_every_handler_in_subscription_order_with_its_arguments()
        evh.Fire_Struktur_Changed(7)
        ' Called without an argument, the key arrives as -1, as the expected list shows.
        evh.Fire_Struktur_Changed()
        evh.Fire_MainObject_Created(3, 1, "frm")
        evh.Fire_Export_Vorbereiten_Clicked("Plattform", "Linux", "42")

        ' Each Struktur_Changed raise reaches both handlers, first before second, before the next
        ' raise runs.
        Assert.Equal({"first 7", "second 7", "first -1", "second -1", "created 3 1 frm", "export Plattform Linux 42"}, calls)
    End Sub

End Class

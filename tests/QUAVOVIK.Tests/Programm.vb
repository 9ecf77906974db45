Imports System.Data.SqlClient
Imports QUAVOVIK

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program as a user starts it, on the test database: its Globals get the test connection,
''' frmMain opens, and the dialogs that show meanwhile are answered as the test says.
''' </summary>
Module Programm
    ''' <summary>
    ''' The texts of the message dialogs (frmMsgBox) answered so far.
    ''' </summary>
    Public ReadOnly Meldungen As New List(Of String)
    ''' <summary>
    ''' The answer to a MsgBox; Cancel also cancels a file dialog, which else takes its FileName.
    ''' </summary>
    Public Antwort As DialogResult = DialogResult.Yes
    ''' <summary>
    ''' The text an InputBox (a plain Form here) gets, and what a test does with the other modal
    ''' forms of the program.
    ''' </summary>
    Public Eingabe As String = ""
    Public Bearbeiten As Action(Of Form)

    Public Sub Verbinden()
        Globals.sConnectionString = ConnectionString
        Globals.conn.sConnectionString = ConnectionString
        TestDatabase.Connect()
    End Sub

    ''' <summary>
    ''' Runs one statement on the test database and gives its first value.
    ''' </summary>
    Public Function Sql(ByVal text As String, ParamArray werte() As Object) As Object
        Using c As New SqlConnection(ConnectionString)
            c.Open()
            Using cmd As New SqlCommand(text, c)
                For i As Integer = 0 To werte.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, werte(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Function Neuer_Mitarbeiter(ByVal tgnummer As String) As Integer
        Return CInt(Sql("insert into mitarbeiter values (nextval('dbkey_seq'), 'Test', @p0, @p0) returning mitarbeiternr", tgnummer))
    End Function

    ''' <summary>
    ''' Runs the action while a timer answers the login dialog with this Mitarbeiter (-1 cancels)
    ''' and closes every frmMsgBox, keeping its text.
    ''' </summary>
    Public Sub Mit_Dialogen(ByVal mitarbeiternr As Integer, ByVal aktion As Action)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If TypeOf f Is frmLogin Then
                        CType(f, frmLogin).Mitarbeiternr = mitarbeiternr
                        f.DialogResult = If(mitarbeiternr > 0, DialogResult.OK, DialogResult.Cancel)
                    ElseIf TypeOf f Is frmMsgBox Then
                        Meldungen.Add(CType(f, frmMsgBox).txtmsg.Text)
                        f.DialogResult = DialogResult.OK
                    ElseIf f.Modal AndAlso f.GetType() Is GetType(Form) Then
                        Steuerelemente(Of TextBox)(f).First().Text = Eingabe
                        f.DialogResult = DialogResult.OK
                    ElseIf f.Modal AndAlso f.GetType.Assembly IsNot GetType(Form).Assembly AndAlso Bearbeiten IsNot Nothing Then
                        Bearbeiten(f)
                    ElseIf f.Modal AndAlso f.GetType.Name = "DialogForm" Then
                        ' A file dialog gives OK only through its own Save or Open button.
                        Dim knopf = If(Antwort = DialogResult.Cancel, "Cancel", If(f.Text = "Open", "Open", "Save"))
                        Steuerelemente(Of Button)(f).First(Function(b) b.Text = knopf).PerformClick()
                    ElseIf f.Modal AndAlso f.GetType.Assembly Is GetType(Form).Assembly Then
                        Meldungen.Add(f.GetType.Name & ": " & f.Text)
                        f.DialogResult = If(f.GetType.Name = "MessageBoxForm", Antwort, DialogResult.OK)
                    End If
                Next
            End Sub
        t.Start()
        Try
            aktion()
            For i As Integer = 1 To 5
                Application.DoEvents()
            Next
        Finally
            t.Stop()
            t.Dispose()
        End Try
    End Sub

    Private Function Steuerelemente(Of T As Control)(ByVal ctl As Control) As IEnumerable(Of T)
        Return ctl.Controls.OfType(Of T).Concat(ctl.Controls.Cast(Of Control).SelectMany(Function(c) Steuerelemente(Of T)(c)))
    End Function

    ''' <summary>
    ''' Opens the main window as the program does at its start.
    ''' </summary>
    Public Function Starten(Optional ByVal mitarbeiternr As Integer = 1) As frmMain
        Verbinden()
        Dim frm As New frmMain
        Mit_Dialogen(mitarbeiternr, Sub() frm.Show())
        Return frm
    End Function

    Public Function Uebersicht(ByVal frm As frmMain) As frmUebersichtRE
        Return frm.MdiChildren.OfType(Of frmUebersichtRE).First()
    End Function

    ''' <summary>
    ''' The node with this key (a record) or this text (a root) in the tree.
    ''' </summary>
    Public Function Finde(ByVal nodes As DevComponents.AdvTree.NodeCollection, ByVal key As Object) As DevComponents.AdvTree.Node
        For Each n As DevComponents.AdvTree.Node In nodes
            If n.Tag.ToString = key.ToString OrElse (n.Parent Is Nothing AndAlso n.Text = key.ToString) Then Return n
            Dim gefunden = Finde(n.Nodes, key)
            If gefunden IsNot Nothing Then Return gefunden
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A new active record of one of the object tables, under this parent (Nothing: none).
    ''' </summary>
    Public Function Neuer_Datensatz(ByVal tabelle As String, ByVal bezeichnung As String, Optional ByVal parent As Object = Nothing) As Integer
        Return CInt(Sql("insert into " & tabelle & " (" & tabelle & "nr, parentid, bezeichnung, beschreibung, sequenz, aktiv, erstellt_am, mutiert_am, mutierer) " &
                        "values (nextval('dbkey_seq'), @p0, @p1, '', 1, true, now(), now(), 1) returning " & tabelle & "nr", If(parent, DBNull.Value), bezeichnung))
    End Function

    ''' <summary>
    ''' Calls a protected event method of a control, as the framework does for a user's action.
    ''' </summary>
    Public Sub Ereignis(ByVal ctl As Control, ByVal methode As String, ByVal e As EventArgs)
        ctl.GetType().GetMethod(methode, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    ''' <summary>
    ''' The drag data of a tree node dropped at the middle of this node of this tree (or control).
    ''' </summary>
    Public Function Ziehen(ByVal node As DevComponents.AdvTree.Node, ByVal ziel As Control, ByVal punkt As Point) As DragEventArgs
        Dim p = ziel.PointToScreen(punkt)
        Return New DragEventArgs(New DataObject("DevComponents.AdvTree.Node", node), 0, p.X, p.Y, DragDropEffects.All, DragDropEffects.Move)
    End Function
End Module

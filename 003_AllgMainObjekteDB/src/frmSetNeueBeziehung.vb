Imports System.Data.SqlTypes
Imports _DataClass

Namespace Global._AllgMainObjekte
    ''' <summary>
    ''' Makes a relation Personal_FunktionStelle for one Personal (Type 0) or one Funktionstelle
    ''' (Type 1): the user picks the other side from the active records; the grid lists the
    ''' source's relations, a double click there opens the related record.
    ''' </summary>
    Public Class frmSetNeueBeziehung
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Raised by a double click on a grid row, with that row's ID and Typ and always True as
        ''' the third argument, so a handler can open the related record.
        ''' </summary>
        Public Event C1Beziehungen_DoubleClicked(ByVal keyvalue As Integer, ByVal Typ As String, ByVal NewWindows As Boolean)

        Public Property SourceBezeichnung As String
        Public Property Sourceid As Integer
        ''' <summary>
        ''' 0 Personal, 1 Funktionstelle.
        ''' </summary>
        Public Property Type As Integer
        ''' <summary>
        ''' Handed to the data class at the start of the Load handler, before any of the form's
        ''' queries run.
        ''' </summary>
        Public Property Mitarbeiternr As Integer

        Private Datenklasse As New DataClass
        Friend WithEvents cbZiel As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
        Friend WithEvents btnErstellen As New Button With {.Dock = DockStyle.Top, .Text = "Beziehung erstellen"}
        Private lblQuelle As New Label With {.Dock = DockStyle.Top, .Height = 30}
        Friend WithEvents C1Beziehungen As New C1.Win.C1TrueDBGrid.C1TrueDBGrid With {.Dock = DockStyle.Fill, .AllowUpdate = False}

        Public Sub New()
            Me.Name = "frmSetNeueBeziehung"
            Me.Text = "Neue Beziehung erstellen"
            Me.Size = New Size(500, 400)
            ' WinForms docks the controls from the end of the collection to its start, so this
            ' order stacks the label, then the combo box, then the button from the top down, and
            ' the grid fills what is left.
            Me.Controls.AddRange(New Control() {C1Beziehungen, btnErstellen, cbZiel, lblQuelle})
        End Sub

        ''' <summary>
        ''' Any Type other than 0 counts as Funktionstelle, and the same text is the type name given
        ''' to Get_Beziehungen.
        ''' </summary>
        Private Function Quelltyp() As String
            Return If(Type = 0, "Personal", "Funktionstelle")
        End Function

        Private Sub frmSetNeueBeziehung_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Datenklasse.Mitarbeiternr = Mitarbeiternr
            lblQuelle.Text = Quelltyp() & ": " & SourceBezeichnung
            If Type = 0 Then
                ' The combo box lists the other side of the relation: a Personal source chooses
                ' among Funktionsstellen, and a Funktionstelle source chooses among Personal.
                cbZiel.DataSource = Datenklasse.Get_Aktive_Funktionsstellen()
                cbZiel.DisplayMember = "Bezeichnung"
            Else
                cbZiel.DataSource = Datenklasse.Get_Aktives_Personal()
                cbZiel.DisplayMember = "Name"
            End If
            ' Nr is the value that btnErstellen_Click reads as SelectedValue.
            cbZiel.ValueMember = "Nr"
            Refresh_Beziehungen()
        End Sub

        Private Sub Refresh_Beziehungen()
            C1Beziehungen.DataSource = Datenklasse.Get_Beziehungen(Quelltyp(), Sourceid)
        End Sub

        Private Sub btnErstellen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnErstellen.Click
            ' SelectedValue stays Nothing while the list is empty or nothing is chosen.
            If cbZiel.SelectedValue Is Nothing Then Exit Sub
            Dim bez As New _DataClass.DB.Personal_FunktionStelle
            If Type = 0 Then
                ' In both branches the Personal id goes second and the Funktionstelle id third.
                ' With Sourceid 5 and chosen Nr 12, Type 0 gives (-1, 5, 12, True) and Type 1
                ' gives (-1, 12, 5, True).
                bez.Update_Data(-1, Sourceid, CInt(cbZiel.SelectedValue), True)
            Else
                bez.Update_Data(-1, CInt(cbZiel.SelectedValue), Sourceid, True)
            End If
            bez.Dispose()
            ' Reloads the grid so the new relation shows at once.
            Refresh_Beziehungen()
        End Sub

        Private Sub C1Beziehungen_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles C1Beziehungen.DoubleClick
            If C1Beziehungen.CurrentRow Is Nothing Then Exit Sub
            RaiseEvent C1Beziehungen_DoubleClicked(CInt(C1Beziehungen.Columns("ID").Value), C1Beziehungen.Columns("Typ").Value.ToString, True)
        End Sub
    End Class
End Namespace

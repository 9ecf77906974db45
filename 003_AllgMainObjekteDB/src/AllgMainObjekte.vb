Imports System.Data.SqlTypes
Imports _DataClass

Namespace Global._AllgMainObjekte
    ''' <summary>
    ''' Detail pane of the overview: shows the record of the selected node through the 001 wrapper
    ''' that its Objekt row names (DBOBject), lets it be edited and saved, with its temporary
    ''' permission, and lists and maintains its relations. Every change is announced through the
    ''' Generic_Event_Handler, so that all open overviews follow.
    ''' </summary>
    Public Class AllgMainObjekte
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' Raised by Beziehung_Anzeigen with the ID and Typ of the current relation row. NewWindow
        ''' is True from the new-window menu or from a double click with Ctrl held.
        ''' </summary>
        Public Event Beziehungen_DoubleClicked(ByVal keyvalue As Integer, ByVal Typ As String, ByVal NewWindow As Boolean)

        ''' <summary>
        ''' Every announcement of this pane goes through this handler and is skipped while it is
        ''' Nothing; assigning Generic_Event_Handler replaces it.
        ''' </summary>
        Private WithEvents evh As _Generic_Event_Handler.Generic_Event_Handler
        Private Datenklasse As New DataClass
        ''' <summary>
        ''' The wrapper of the shown record; Nothing while no record is shown.
        ''' </summary>
        Private Datensatz As Object
        ''' <summary>
        ''' Positive for a shown record. Negative keys are root nodes (see Wurzel), and -1 is set
        ''' after the shown record is deleted; both show nothing.
        ''' </summary>
        Private m_keyvalue As Integer
        Private m_type As String
        ''' <summary>
        ''' True only while Load_Data fills the controls, so that the change events it triggers do
        ''' not mark the pane dirty.
        ''' </summary>
        Private Laden As Boolean = False

        Public Property ConnectionFilename As String
        Public Property TempFilePath As String
        Public Property NewEntry As Boolean
        Public Property TargetObjekt As Integer
        Public Property TreeHandle As IntPtr
        Public Property tag_externe_ma As String
        ''' <summary>
        ''' Set by Feld_Changed on user edits, and cleared at the end of Load_Data and by a
        ''' successful Save_Data.
        ''' </summary>
        Public Property isDirty As Boolean

        Public Sub New()
            InitializeComponent()
        End Sub

        Public Property Generic_Event_Handler As _Generic_Event_Handler.Generic_Event_Handler
            Get
                Return evh
            End Get
            Set(ByVal value As _Generic_Event_Handler.Generic_Event_Handler)
                evh = value
            End Set
        End Property

        Public Property ConnectionString As String
            Get
                Return Datenklasse.ConnectionString
            End Get
            Set(ByVal value As String)
                Datenklasse.ConnectionString = value
            End Set
        End Property

        Public Property Mitarbeiternr As Integer
            Get
                Return Datenklasse.Mitarbeiternr
            End Get
            Set(ByVal value As Integer)
                Datenklasse.Mitarbeiternr = value
            End Set
        End Property

        ''' <summary>
        ''' The type text of the shown record (Get_SelectionTypeText), set before KeyValue.
        ''' </summary>
        Public Property Type As String
            Get
                Return m_type
            End Get
            Set(ByVal value As String)
                ' Setting the type alone reloads nothing; the pane switches to it when KeyValue is
                ' next set.
                m_type = value
            End Set
        End Property

        ''' <summary>
        ''' Setting the key shows that record; a root node (negative key) shows none.
        ''' </summary>
        Public Property KeyValue As Integer
            Get
                Return m_keyvalue
            End Get
            Set(ByVal value As Integer)
                ' Every assignment reloads, even of the same key, so unsaved edits are dropped
                ' without a look at isDirty.
                m_keyvalue = value
                Load_Data()
            End Set
        End Property

#Region "Datensatz"
        ''' <summary>
        ''' A new wrapper of the type's class, as the Objekt row with its number names it.
        ''' </summary>
        Private Function Neues_Objekt() As Object
            ' Reads all Objekt rows on each call and creates the class named in DBOBject of the
            ' row whose Objektnr equals the type's number. If no row matches, Nothing is returned.
            Dim objekt As New _DataClass.DB.clsObjekt
            Dim obj As Object = Nothing
            objekt.sConnectionString = ConnectionString
            For Each row As DataRow In objekt.SelectAll.Rows
                If row("Objektnr") = Datenklasse.Get_Selectiontype(m_type) Then Datenklasse.CreateNew(row("DBOBject"), obj)
            Next
            objekt.Dispose()
            Return obj
        End Function

        ''' <summary>
        ''' The key of the root node of this type, under which records without a parent stand.
        ''' </summary>
        Private Function Wurzel() As Integer
            ' The type number is shifted by one before negating, so that type 0 also gets a
            ' negative key: type 0 gives -1, type 3 gives -4.
            Return -(Datenklasse.Get_Selectiontype(m_type) + 1)
        End Function

        Private Shared Function Text_von(ByVal Wert As Object) As String
            ' Late-bound: the value must offer IsNull and Value, as the SqlTypes do. NULL gives an
            ' empty text; anything else gives its ToString in the current culture.
            If Wert.IsNull Then Return ""
            Return Wert.Value.ToString
        End Function

        Private Sub Load_Data()
            ' Laden goes up before any control changes and down only at the end, so none of the
            ' resets below set isDirty.
            Laden = True
            Datensatz = Nothing
            ' All fields are cleared first, so a root node or a reload without a type leaves an
            ' empty pane instead of the previous record.
            For Each txt As TextBox In {txtBezeichnung, txtBeschreibung, txtTGNummer, txtName, txtFunktionsstelle, txtTempBeschreibung, txtUnterlagen, txtBearbeiter, txtKontakt}
                txt.Text = ""
            Next
            lblMutierer.Text = ""
            dtpTermin.Checked = False
            ' Only a type and a positive key load a record; 0, -1 and root keys skip to the
            ' visibility and grid steps below.
            If m_type IsNot Nothing AndAlso m_keyvalue > 0 Then
                Datensatz = Neues_Objekt()
                Datensatz.Get_Data(m_keyvalue)
                txtBezeichnung.Text = Text_von(Datensatz.sBezeichnung)
                txtBeschreibung.Text = Text_von(Datensatz.sBeschreibung)
                numSequenz.Value = If(Datensatz.iSequenz.IsNull, 0, Datensatz.iSequenz.Value)
                chkAktiv.Checked = Not Datensatz.bAktiv.IsNull AndAlso Datensatz.bAktiv.Value
                If m_type = "Personal" Then
                    txtTGNummer.Text = Text_von(Datensatz.sTGNummer)
                    txtName.Text = Text_von(Datensatz.sName)
                End If
                If m_type = "Funktionstelle" Then txtFunktionsstelle.Text = Text_von(Datensatz.sFunktionsstelle)
                lblMutierer.Text = "Mutiert von " & Datensatz.MutiererText & " am " & Text_von(Datensatz.daMutiert_am) & ", erstellt am " & Text_von(Datensatz.daErstellt_am)
                ' Only the first row of the temporary permission is shown. A found row also checks
                ' Termin, which is what later makes Save_Data write the permission back.
                Dim temp As DataTable = Datenklasse.Get_Temporaer_Berechtigung(m_keyvalue)
                If temp IsNot Nothing AndAlso temp.Rows.Count > 0 Then
                    txtTempBeschreibung.Text = temp.Rows(0)("Beschreibung").ToString
                    txtUnterlagen.Text = temp.Rows(0)("Unterlagen").ToString
                    txtBearbeiter.Text = temp.Rows(0)("Bearbeiter").ToString
                    txtKontakt.Text = temp.Rows(0)("Kontakt").ToString
                    dtpTermin.Value = temp.Rows(0)("Termin")
                    dtpTermin.Checked = True
                End If
            End If
            ' The fields are editable only while a record is shown; the Personal and
            ' Funktionstelle fields are shown or hidden by type even without one.
            pnlFelder.Enabled = Datensatz IsNot Nothing
            For Each ctl As Control In {lblTGNummer, txtTGNummer, lblName, txtName}
                ctl.Visible = m_type = "Personal"
            Next
            lblFunktionsstelle.Visible = m_type = "Funktionstelle"
            txtFunktionsstelle.Visible = m_type = "Funktionstelle"
            Refresh_Beziehungen()
            Check_Zwingende_Felder()
            isDirty = False
            Laden = False
        End Sub

        Private Sub Feld_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles txtBezeichnung.TextChanged, txtBeschreibung.TextChanged,
                txtTGNummer.TextChanged, txtName.TextChanged, txtFunktionsstelle.TextChanged, numSequenz.ValueChanged, chkAktiv.CheckedChanged,
                txtTempBeschreibung.TextChanged, txtUnterlagen.TextChanged, txtBearbeiter.TextChanged, txtKontakt.TextChanged, dtpTermin.ValueChanged
            If Not Laden Then isDirty = True
        End Sub

        ''' <summary>
        ''' The Bezeichnung is required; while it is empty the field is marked and False returned.
        ''' </summary>
        Public Function Check_Zwingende_Felder() As Boolean
            ' With no record shown there is nothing to require, so the check passes and the field
            ' keeps its normal color.
            Dim ok As Boolean = Datensatz Is Nothing OrElse txtBezeichnung.Text.Trim <> ""
            txtBezeichnung.BackColor = If(ok, SystemColors.Window, Color.MistyRose)
            Return ok
        End Function

        ''' <summary>
        ''' Saves the shown record and its temporary permission; False when a required field is
        ''' empty.
        ''' </summary>
        Public Function Save_Data(Optional ByVal Rueckfrage As Boolean = False) As Boolean
            If Datensatz Is Nothing Then Return True
            If Not Check_Zwingende_Felder() Then Return False
            ' All controls are copied into the wrapper and saved first. The temporary permission
            ' follows only when Termin is checked, so an unchecked Termin leaves any stored
            ' permission as it is.
            Datensatz.sBezeichnung = New SqlString(txtBezeichnung.Text)
            Datensatz.sBeschreibung = New SqlString(txtBeschreibung.Text)
            Datensatz.iSequenz = New SqlInt32(CInt(numSequenz.Value))
            Datensatz.bAktiv = New SqlBoolean(chkAktiv.Checked)
            If m_type = "Personal" Then
                Datensatz.sTGNummer = New SqlString(txtTGNummer.Text)
                Datensatz.sName = New SqlString(txtName.Text)
            End If
            If m_type = "Funktionstelle" Then Datensatz.sFunktionsstelle = New SqlString(txtFunktionsstelle.Text)
            Datensatz.Save_Data()
            If dtpTermin.Checked Then
                ' The date goes as yyyy-MM-dd text, whose literal hyphens do not depend on the
                ' culture's date format.
                Datenklasse.Update_Temporaer_Berechtigung(txtTempBeschreibung.Text, txtUnterlagen.Text, txtBearbeiter.Text, txtKontakt.Text, dtpTermin.Value.ToString("yyyy-MM-dd"), m_keyvalue)
            End If
            isDirty = False
            ' Announced with the parent key from Parent_von, so a record without a parent reports
            ' its type's root node.
            If evh IsNot Nothing Then evh.Fire_Object_Saved(m_keyvalue, Parent_von(Datensatz), ParentForm)
            Return True
        End Function

        Private Function Parent_von(ByVal obj As Object) As Integer
            ' NULL and 0 both mean no parent and map to the root key of the shown type, e.g. type
            ' 3 gives -4.
            If obj.iParentID.IsNull OrElse obj.iParentID.Value = 0 Then Return Wurzel()
            Return obj.iParentID.Value
        End Function

        Private Sub btnSpeichern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSpeichern.Click
            Save_Data()
        End Sub

        ''' <summary>
        ''' Creates a record of the shown type under the node with this key (a root node: no
        ''' parent) and announces it.
        ''' </summary>
        Public Sub Add_Entry(ByVal Parentkey As Integer)
            Dim obj As Object = Neues_Objekt()
            Dim neu As Integer = obj.Add_New()
            ' Only a real record key becomes the parent. For a root node (negative key), iParentID
            ' is left as Add_New set it and no second save happens.
            If Parentkey > 0 Then
                obj.iParentID = New SqlInt32(Parentkey)
                obj.Save_Data()
            End If
            obj.Dispose()
            ' The event carries Parentkey as passed, so a root parent is announced with its
            ' negative key.
            If evh IsNot Nothing Then evh.Fire_MainObject_Created(neu, Parentkey, ParentForm)
        End Sub

        ''' <summary>
        ''' Sets the record inactive and announces it with the key of its parent node.
        ''' </summary>
        Public Sub Delete_Entry(ByVal Key As Integer, ByVal Parentkey As Integer, Optional ByVal parentform As Object = Nothing)
            Dim obj As Object = Neues_Objekt()
            obj.Get_Data(Key)
            ' The caller's Parentkey is overwritten with the record's own parent, root key
            ' included, before the event uses it.
            Parentkey = Parent_von(obj)
            obj.Delete_Data()
            obj.Dispose()
            ' Deleting the shown record empties the pane: setting KeyValue to -1 reloads with no
            ' record.
            If Key = m_keyvalue Then KeyValue = -1
            ' VB names ignore case, so parentform here is the parameter, not the control's
            ' ParentForm, and the event gets Nothing unless the caller passes a form.
            If evh IsNot Nothing Then evh.Fire_Object_Deleted(Key, Parentkey, parentform)
        End Sub
#End Region

#Region "Beziehungen"
        ''' <summary>
        ''' Lists the relations of the shown record (the routine its Objekt row names).
        ''' </summary>
        Public Sub Refresh_Beziehungen(Optional ByVal x As Integer = 0)
            C1Beziehungen.DataSource = Nothing
            ' The type is stored in the grid's Tag even when no record is shown, since
            ' Update_Beziehung compares it with the target type.
            C1Beziehungen.Tag = m_type
            If Datensatz Is Nothing Then Exit Sub
            Dim dt As DataTable = Datenklasse.Get_Beziehungen(m_type, m_keyvalue)
            C1Beziehungen.DataSource = dt
            If dt IsNot Nothing Then C1Beziehungen.DataMember = dt.TableName
            ' The three key columns are hidden but stay in the bound rows, where Update_Beziehung
            ' reads Beziehungnr, Objektname and Seite.
            For Each spalte As String In {"Beziehungnr", "Objektname", "Seite"}
                Dim spalten As DataGridViewColumnCollection = CType(C1Beziehungen, DataGridView).Columns
                If spalten.Contains(spalte) Then spalten(spalte).Visible = False
            Next
        End Sub

        ''' <summary>
        ''' Makes the relation Objektname between the dropped record and the shown one; with
        ''' Key_Umdrehen the shown record is its first key.
        ''' </summary>
        Public Sub Add_New_Beziehung(ByVal Key As Integer, ByVal Typ As DataClass.Struktur_Selectiontype, ByVal Bezeichnung As String,
                                     ByVal Objektname As String, ByVal Key_Umdrehen As Boolean, ByVal Sequenz As Integer, Optional ByVal Meldung As Boolean = False)
            Dim obj As Object = DataClass.CreateNew("_DataClass.DB." & Objektname)
            obj.Add_New()
            ' Key_Umdrehen decides which side the shown record takes; without it the dropped
            ' record is ObjektNr1.
            If Key_Umdrehen Then
                obj.Set_ObjektNr1(m_keyvalue)
                obj.Set_ObjektNr2(Key)
            Else
                obj.Set_ObjektNr1(Key)
                obj.Set_ObjektNr2(m_keyvalue)
            End If
            obj.iSequenz = New SqlInt32(Sequenz)
            obj.Save_Data()
            obj.Dispose()
            Refresh_Beziehungen()
            If evh IsNot Nothing Then evh.Fire_Refresh_SelectedNodes()
        End Sub

        ''' <summary>
        ''' Moves (1) or copies (2) the relations selected in the grid to the record with this key,
        ''' which must be of the grid's type.
        ''' </summary>
        Public Sub Update_Beziehung(ByVal Key As Integer, ByVal Typ As DataClass.Struktur_Selectiontype, ByVal grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid, Optional ByVal Modus As Integer = 1)
            ' grid.Tag holds the type text of the pane the relations came from (set in
            ' Refresh_Beziehungen). A different type stops here with a message, and nothing
            ' changes.
            If Datenklasse.Get_Selectiontype(grid.Tag) <> Typ Then
                MsgBox("Beziehungen können nur zu einem Element des gleichen Typs verschoben oder kopiert werden.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            For Each zeile As DataGridViewRow In grid.SelectedRows
                Dim row As DataRow = CType(zeile.DataBoundItem, DataRowView).Row
                Dim obj As Object = DataClass.CreateNew("_DataClass.DB." & row("Objektname"))
                obj.Get_Data(row("Beziehungnr"))
                ' Only the side given by Seite is replaced by Key, e.g. with Seite 2, ObjektNr2
                ' becomes Key and ObjektNr1 stays.
                If row("Seite") = 1 Then obj.Set_ObjektNr1(Key) Else obj.Set_ObjektNr2(Key)
                ' Modus 1 saves the changed relation itself, a move; any other value calls
                ' Create_Copy instead.
                If Modus = 1 Then obj.Save_Data() Else obj.Create_Copy()
                obj.Dispose()
            Next
            Refresh_Beziehungen()
        End Sub

        ''' <summary>
        ''' Hands Verwaltung durch, Verwaltung mit and Dateneigentümer of the record on to all records
        ''' below its node in the tree.
        ''' </summary>
        Public Sub Sync_Beziehungen(ByVal Key As Integer, ByVal Typ As String, ByVal tree As Object)
            ' m_type stays changed after this call, so Neues_Objekt here, and a later Save_Data or
            ' reload, work with this type.
            m_type = Typ
            Dim quelle As Object = Neues_Objekt()
            quelle.Get_Data(Key)
            Dim vd As Integer = quelle.Get_Verwaltung_Durch()
            Dim vm As Integer = quelle.Get_Verwaltung_mit()
            Dim de As Integer = quelle.Get_Dateneigentuemer()
            quelle.Dispose()
            Dim kinder As New List(Of Integer)
            ' The node is found anywhere in the tree by its Tag, and all levels below it are
            ' collected, not only direct children. An unknown key yields an empty list.
            Nachkommen(Knoten(tree.Nodes, Key), kinder)
            For Each kind As Integer In kinder
                Dim obj As Object = Neues_Objekt()
                obj.Get_Data(kind)
                obj.Set_Verwaltung_Durch(vd, obj.Get_Verwaltung_Durch())
                obj.Set_Verwaltung_mit(vm, obj.Get_Verwaltung_mit())
                obj.Set_Dateneigentuemer(de, obj.Get_Dateneigentuemer())
                obj.Dispose()
            Next
            Refresh_Beziehungen()
        End Sub

        Private Shared Function Knoten(ByVal nodes As Object, ByVal Key As Integer) As Object
            For Each n As Object In nodes
                ' Depth-first: a node is checked before its subtree, and the first match ends the
                ' search. Each Tag must convert to Integer.
                If CInt(n.Tag) = Key Then Return n
                Dim gefunden As Object = Knoten(n.Nodes, Key)
                If gefunden IsNot Nothing Then Return gefunden
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Pre-order: each child is added before its own children, e.g. A with children B (which
        ''' has child C) and D gives B, C, D.
        ''' </summary>
        Private Shared Sub Nachkommen(ByVal node As Object, ByVal keys As List(Of Integer))
            If node Is Nothing Then Exit Sub
            For Each n As Object In node.Nodes
                keys.Add(CInt(n.Tag))
                Nachkommen(n, keys)
            Next
        End Sub

        Private Sub Beziehung_Anzeigen(ByVal NewWindow As Boolean)
            If C1Beziehungen.CurrentRow Is Nothing Then Exit Sub
            RaiseEvent Beziehungen_DoubleClicked(CInt(C1Beziehungen.Columns("ID").Value), C1Beziehungen.Columns("Typ").Value.ToString, NewWindow)
        End Sub

        Private Sub C1Beziehungen_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles C1Beziehungen.DoubleClick
            Beziehung_Anzeigen((ModifierKeys And Keys.Control) = Keys.Control)
        End Sub

        Private Sub mnuAnzeigen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAnzeigen.Click
            Beziehung_Anzeigen(False)
        End Sub

        Private Sub mnuNeuesFenster_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNeuesFenster.Click
            Beziehung_Anzeigen(True)
        End Sub

        Private Sub mnuVerschieben_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuVerschieben.Click, mnuKopieren.Click
            ' One handler serves both menu items: sender Is mnuVerschieben gives True for move and
            ' False for copy, sent with the grid and the shown key.
            If evh IsNot Nothing Then evh.Fire_Select_to_MoveCopy(sender Is mnuVerschieben, C1Beziehungen, m_keyvalue)
        End Sub
#End Region

    End Class
End Namespace

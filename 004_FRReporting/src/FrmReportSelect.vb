Imports System.Data.OleDb
Imports _FRReporting.QUAVAREL.Auswertung

Public Class FrmReportSelect
    ''' <summary>
    ''' Holds the selected report definition, its parameter tables, the saved parameter sets,
    ''' ParamCollection, FullParam and the title lines, and it fetches the report data. Most
    ''' handlers in the form read from or write to this one instance.
    ''' </summary>
    Dim auswertungen As New QUAVAREL.Auswertung.clsAuswertung
    ''' <summary>
    ''' Scratch list that GetControl fills. GetControl only appends, so each caller clears the list
    ''' first. The list is reused across lookups, so a caller copies out its result (for example
    ''' CtrlList(0)) before the next search.
    ''' </summary>
    Dim CtrlList As New List(Of Control)
    ''' <summary>
    ''' Operator strings split from the "Operator" column of the chosen parameter row when a
    ''' parameter is picked.
    ''' </summary>
    Dim splits As String()
    ''' <summary>
    ''' Parameter row shared by the Findrow callers. The parameter handler, get_where and the
    ''' calendar drop-down each overwrite it with their own lookup.
    ''' </summary>
    Dim dr As DataRow
    ''' <summary>
    ''' Row-digit text used by the and/or handler. After the addition in that handler it holds the
    ''' digit of the next row.
    ''' </summary>
    Dim s As String = ""
    ''' <summary>
    ''' WHERE text passed to Get_Auswertungsdaten. Get_SQLWhere generates it, unless WhereModified
    ''' is True; in that case it comes from the SQL editor or from a saved parameter set.
    ''' </summary>
    Dim SQLWhere As String = ""
    ''' <summary>
    ''' Last mouse-down position inside the tree, used for GetNodeAt.
    ''' </summary>
    Friend selectPoint As New System.Drawing.Point
    Dim Auswertungsdaten As New DataSet
    ''' <summary>
    ''' Guard flag. While it is True, the combo-box change handlers return at once. Programmatic
    ''' refills (choosing a report, rebinding saved sets) therefore neither reset WhereModified nor
    ''' rebuild the parameter rows.
    ''' </summary>
    Dim On_Load As Boolean = False
    Private DescriptionToolTip As New ToolTip
    ''' <summary>
    ''' True when SQLWhere holds hand-edited or saved SQL. The data and report actions then skip
    ''' Get_SQLWhere, so the custom text is kept. An edit to any parameter, operator, value or
    ''' and/or box sets it back to False.
    ''' </summary>
    Dim WhereModified As Boolean = False
    Dim sec As New Utils.MySecurity
    ''' <summary>
    ''' One-based VB Collection of ComboboxEntry items (combo name, key value, search text), filled
    ''' for "SP_" value lists. cbvalue1_Leave uses it to turn typed text back into a key value.
    ''' </summary>
    Dim cblist As New Collection

    ''' <summary>
    ''' Shared close handler, reached from both the menu item and the toolbar button.
    ''' </summary>
    Private Sub btnAbbruch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        btnAbbruch_Click(sender, e)
    End Sub

    Private Sub TSBtnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnQuit.Click
        btnAbbruch_Click(sender, e)
    End Sub
    Private Sub FrmReportSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Fills the tree with the report definitions, expands it and selects the first node, which
        ' runs AfterSelect for that node. If the tree is empty, Nodes(0) throws; the exception is
        ' swallowed and nothing is selected.
        Try
            auswertungen.Get_Auswertungen(TreeAuswertungen)
            TreeAuswertungen.ExpandAll()
            TreeAuswertungen.SelectedNode = TreeAuswertungen.Nodes(0)
            TreeAuswertungen.SelectedNode.ExpandAll()
        Catch
        End Try
        ' Runs after the Try block, so form security is applied even when loading the reports
        ' fails.
        sec.Set_Form_Security(Me)
    End Sub

    Private Sub btnAufbereiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAufbereitenCSV.Click
        Me.Cursor = Cursors.WaitCursor
        ' A hand-edited or saved WHERE is used as it is. Otherwise the clause and the printable
        ' parameter text are rebuilt from the seven parameter rows.
        If WhereModified = False Then
            Me.Get_SQLWhere()
        End If
        ' Runs the report SQL with this WHERE. The resulting DataSet is shown in a grid form
        ' titled with the node text, which shares this form's MDI parent.
        Auswertungsdaten = auswertungen.Get_Auswertungsdaten(auswertungen.Auswertung.sSQL.Value, SQLWhere, auswertungen.Auswertung.sSQLType.Value)
        Dim Auswertungsform As New frmAuswertung(Me.TreeAuswertungen.SelectedNode.Text, Auswertungsdaten)
        Auswertungsform.MdiParent = Me.MdiParent
        Me.Cursor = Cursors.Default
        Auswertungsform.Show()

    End Sub

    Private Sub BtnAufbereitenCR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAufbereitenCR.Click
        showreport()
    End Sub

    ''' <summary>
    ''' Copies both title lines into the report object, builds or keeps the WHERE, loads the data
    ''' and opens frmcrreporting as an MDI sibling. The last constructor argument is False here.
    ''' tsbtnReportDesign_Click passes True and calls DesignReport instead of DisplayReport.
    ''' </summary>
    Sub showreport()
        Me.Cursor = Cursors.WaitCursor
        auswertungen.TitelZeile1 = txtTitel1.Text
        auswertungen.TitelZeile2 = txtTitel2.Text
        If WhereModified = False Then
            Me.Get_SQLWhere()
        End If
        Auswertungsdaten = auswertungen.Get_Auswertungsdaten(auswertungen.Auswertung.sSQL.Value, SQLWhere, auswertungen.Auswertung.sSQLType.Value)
        Dim CRForm As New frmcrreporting(Auswertungsdaten, auswertungen.Auswertung.iAuswertungNr.Value, auswertungen, checkboxprintparam.Checked, False)
        CRForm.Text = "Auswertung " & Me.TreeAuswertungen.SelectedNode.Text
        CRForm.MdiParent = Me.MdiParent
        Me.Cursor = Cursors.Default
        CRForm.Show()
        CRForm.DisplayReport()
    End Sub


    Private Sub TreeAuswertungen_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeAuswertungen.DoubleClick
    End Sub

    ''' <summary>
    ''' Selects the node under the pointer for every mouse button. A right-click therefore also
    ''' moves the selection, and AfterSelect runs, before anything acts on the node.
    ''' </summary>
    Private Sub TreeStruktur_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TreeAuswertungen.MouseDown
        Try
            With e
                selectPoint.Y = .Y
                selectPoint.X = .X
                TreeAuswertungen.SelectedNode = TreeAuswertungen.GetNodeAt(selectPoint)
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reconfigures the whole parameter area for the newly selected node. On_Load is True while the
    ''' combo boxes are cleared and refilled, so their change handlers stay silent. It is set back
    ''' to False after the Try block.
    ''' </summary>
    Private Sub TreeAuswertungen_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeAuswertungen.AfterSelect
        On_Load = True
        ' Choosing another report discards any custom WHERE and hides its indicator.
        WhereModified = False
        PictureBox1.Visible = False
        Try

            txtTitel1.Text = TreeAuswertungen.SelectedNode.Text
            txtTitel2.Text = ""
            ' Defaults for a freshly chosen report: the first title comes from the node text, the
            ' second title is empty and parameter printing is on.
            checkboxprintparam.Checked = True
            txtbeschreibung.Text = TreeAuswertungen.SelectedNode.ToolTipText
            ' The tooltip repeats the description, so long text can be read in full when hovering.
            DescriptionToolTip.SetToolTip(txtbeschreibung, txtbeschreibung.Text)


            ' Tag holds the report number. For a Tag below 1, nothing is loaded and every
            ' parameter and output control is disabled.
            If TreeAuswertungen.SelectedNode.Tag < 1 Then
                GrpParameter.Enabled = False
                BtnAufbereitenCR.Enabled = False
                btnAufbereitenCSV.Enabled = False
                grpcr.Enabled = False
                grpdb.Enabled = False
                Exit Sub
            End If

            ' Loads the definition and parameter tables for this report number. The
            ' MitarbeiterAuswertungsparameter and AuswertungParameter tables read below come from
            ' this call.
            auswertungen.Get_Auswertung(TreeAuswertungen.SelectedNode.Tag)

            ' The saved-set selector is shown and bound only when sets exist. SelectedIndex -1
            ' ensures that no set is applied automatically.
            If (auswertungen.MitarbeiterAuswertungsparameter.Rows.Count > 0) Then
                ComboboxMAParameter.Visible = True
                Try
                    ComboboxMAParameter.DataSource = Nothing
                    ComboboxMAParameter.DataSource = auswertungen.MitarbeiterAuswertungsparameter
                    ComboboxMAParameter.DisplayMember = "Beschreibung"
                    ComboboxMAParameter.ValueMember = "Mitarbeiter_AuswertungsparameterNr"
                    ComboboxMAParameter.SelectedIndex = -1
                Catch ex As Exception

                End Try
            Else
                ComboboxMAParameter.Visible = False

            End If

            If (auswertungen.AuswertungParameter.Rows.Count = 0) Then
                GrpParameter.Enabled = False
            Else
                GrpParameter.Enabled = True
            End If

            ' Each output button follows one flag of the definition. bReport enables the
            ' report-form button and bExcel_Report enables the grid button, each together with its
            ' group box.
            If auswertungen.Auswertung.bReport.Value = True Then
                BtnAufbereitenCR.Enabled = True
                grpcr.Enabled = True
            Else
                BtnAufbereitenCR.Enabled = False
                grpcr.Enabled = False
            End If
            If auswertungen.Auswertung.bExcel_Report.Value = True Then
                btnAufbereitenCSV.Enabled = True
                grpdb.Enabled = True
            Else
                btnAufbereitenCSV.Enabled = False
                grpdb.Enabled = False
            End If

            ' Rebuilds all seven rows from AuswertungParameter while On_Load is still True.
            Init_Params()
        Catch ex As Exception

        End Try
        On_Load = False
    End Sub
    ''' <summary>
    ''' Recursively collects the controls under BaseControl whose Name matches Key, ignoring case,
    ''' appends them to L and returns True when L is non-empty. Key "abc" matches exactly, "abc*"
    ''' matches a prefix, "*abc" matches a suffix, and Nothing matches every control. Results
    ''' accumulate in L, so entries the caller left in the list also count. For example, "cbop3"
    ''' finds the single combo of that name, while "cbandor*" finds every and/or box.
    ''' </summary>
    Private Function GetControl(ByVal BaseControl As Control, ByVal Key As String, ByRef L As List(Of Control), Optional ByVal ReturnAtFirstElement As Boolean = False) As Boolean
        If L Is Nothing Then L = New List(Of Control)()
        Dim stopSearch As Boolean = False
        If Key IsNot Nothing Then Key = Key.ToLower
        If BaseControl.HasChildren Then
            For Each C As Control In BaseControl.Controls
                Dim result As Boolean = False
                If Key Is Nothing Then
                    result = True
                Else
                    ' Names shorter than the pattern are skipped before any Substring call, so the
                    ' prefix and suffix slices stay inside the name.
                    If C.Name.Length >= Key.Length Then

                        Key = Key.ToLower
                        If Key.StartsWith("*") Then
                            ' Suffix test. For "*op3", "op3" is compared with the last three
                            ' characters of the name.
                            result = Key.Substring(1) = C.Name.ToLower.Substring(C.Name.Length - (Key.Length - 1), Key.Length - 1)
                        Else
                            If Key.EndsWith("*") Then
                                ' Prefix test. For "cbparam*", the first seven characters of the
                                ' name must equal "cbparam", so every numbered cbparam box
                                ' matches.
                                result = Key.Substring(0, Key.Length - 1) = C.Name.ToLower.Substring(0, Key.Length - 1)
                            Else
                                result = Key = C.Name.ToLower
                            End If
                        End If
                    End If
                End If

                If result Then
                    L.Add(C)
                    ' With ReturnAtFirstElement, once a match is found no further children are
                    ' searched at this level. The loop still tests the remaining siblings
                    ' themselves.
                    If ReturnAtFirstElement Then stopSearch = True
                End If
                ' The recursion reaches controls nested inside group boxes and panels, which is
                ' why the lookups start at Me.
                If Not stopSearch Then GetControl(C, Key, L)
            Next
        End If
        If L.Count - 1 > -1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Resets the parameter grid. It clears every "cb*" combo, refills the and/or boxes with "und"
    ''' and "oder", enables only row 1 and loads the parameter names into every cbparam box. Passing
    ''' False (the saved-set loader passes 0) keeps the saved-set selection while the rows are
    ''' reset.
    ''' </summary>
    Private Sub Init_Params(Optional ByVal Initialize_ComboBox As Boolean = True)
        If Initialize_ComboBox = True Then
            ComboboxMAParameter.SelectedIndex = -1
        End If
        CtrlList.Clear()
        ' "cb*" covers the and/or, parameter, operator and value boxes alike. DataSource is
        ' released before Items.Clear because a data-bound ComboBox does not allow its Items to be
        ' changed.
        GetControl(Me, "cb*", CtrlList)
        For Each cb As ComboBox In CtrlList
            Try
                cb.DataSource = Nothing
                cb.Items.Clear()
                cb.Enabled = False
                cb.Text = ""
            Catch ex As Exception
            End Try
        Next

        ' The and/or choices are fixed. Get_SQLWhere tests for exactly these two words.
        CtrlList.Clear()
        GetControl(Me, "cbandor*", CtrlList)
        For Each cb As ComboBox In CtrlList
            cb.Items.Clear() 'add the new values
            cb.Items.Add("und")
            cb.Items.Add("oder")
        Next
        ' Only the first row starts enabled. A later row is switched on by choosing an and/or in
        ' the row above it.
        cbparam1.Enabled = True
        cbop1.Enabled = True
        cbvalue1.Enabled = True
        cbandor1.Enabled = True

        CtrlList.Clear()
        GetControl(Me, "cbparam*", CtrlList)
        For Each cb As ComboBox In CtrlList

            ' Every row offers the same parameter names, taken from the "Bezeichnung" column in
            ' table order.
            For Each row As DataRow In auswertungen.AuswertungParameter.Rows
                cb.Items.Add(row("Bezeichnung")) 'add the new values
            Next

        Next

    End Sub


    ''' <summary>
    ''' Sets up the operator and value boxes of the same row when a parameter is chosen; the row
    ''' digit comes from the sender's name. Earlier cblist entries for that row are dropped. The
    ''' operators come from the "Operator" column, with the first one preselected. Values come from
    ''' a lookup table when Feldbezug starts with "SP_"; otherwise they are Feldbezug split on ";".
    ''' </summary>
    Private Sub cbparam1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbparam5.SelectedIndexChanged, cbparam4.SelectedIndexChanged, cbparam3.SelectedIndexChanged, cbparam2.SelectedIndexChanged, cbparam1.SelectedIndexChanged, cbparam6.SelectedIndexChanged, cbparam7.SelectedIndexChanged

        Dim opcbname As String
        Dim valcbname As String
        Dim f_dt As DataTable

        Dim nr As String
        Dim splits As String()

        If On_Load = True Then
            Exit Sub
        End If
        WhereModified = False
        PictureBox1.Visible = False
        nr = Me.ParamNr(sender.name)
        ' cblist is one-based. Walking from Count down to 1 keeps the remaining indices valid
        ' while items are removed.
        For l1 As Integer = cblist.Count To 1 Step -1
            If cblist(l1).ComboboxName = "cbvalue" & nr Then cblist.Remove(l1)
        Next
        'Parameter auswerten und söhne checken
        opcbname = "cbop" & nr
        'bei Parameter Wechsel cbparam auswerten und Operator cb richten
        dr = Findrow(sender.text)
        ' Cleared items (Parameter zurücksetzen) leave no parameter to set up.
        If dr Is Nothing Then Exit Sub

        CtrlList.Clear()
        GetControl(Me, "cbop" & nr, CtrlList)
        For Each cb As ComboBox In CtrlList
            cb.Items.Clear() 'remove all items from combo box not relateded to current field type
            ' "Operator" is a ";"-separated list. For example, "=;<>;>=" gives three items with
            ' "=" selected. get_where later rejects any operator that is not in this same list.
            Me.splits = dr("Operator").ToString.Split(";")
            For Each s As String In Me.splits
                cb.Items.Add(s)
            Next
            cb.SelectedIndex = 0
        Next
        '''cbop zu cbparam eingericht

        If dr("Feldbezug").ToString <> "" Then
            ' Checks the first three characters of Feldbezug, ignoring case. For "SP_", the whole
            ' Feldbezug value goes to get_rptparam_values. Its table must provide KeyValue,
            ' Bezeichnung and Searchvalue1 columns.
            If UCase(dr("feldbezug").ToString.Substring(0, 3)) = "SP_" Then
                f_dt = New DataTable
                f_dt = auswertungen.get_rptparam_values(dr("Feldbezug"))

                CtrlList.Clear()
                GetControl(Me, "cbvalue" & nr, CtrlList)
                For Each cb As ComboBox In CtrlList
                    cb.DataSource = Nothing
                    cb.AutoCompleteCustomSource.Clear()
                    cb.Items.Clear()

                    ' The bound box shows Bezeichnung and exposes KeyValue as SelectedValue.
                    ' get_where uses that key instead of the typed text when the parameter has two
                    ' database fields.
                    cb.DataSource = f_dt
                    cb.DisplayMember = "Bezeichnung"
                    cb.ValueMember = "KeyValue"
                    cb.AutoCompleteSource = AutoCompleteSource.CustomSource
                    cb.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    ' Each lookup row is registered under four texts, both for autocomplete and in
                    ' cblist. For key 17, Bezeichnung X and Searchvalue1 Y these are "17 X", "17",
                    ' "Y" and "17 Y". cbvalue1_Leave maps any of them back to 17.
                    For Each rw As DataRow In f_dt.Rows
                        cb.AutoCompleteCustomSource.Add(rw("Keyvalue").ToString & " " & rw("Bezeichnung").ToString)
                        cblist.Add(New ComboboxEntry(cb.Name, rw("Keyvalue").ToString, rw("Keyvalue").ToString & " " & rw("Bezeichnung").ToString))
                        cb.AutoCompleteCustomSource.Add(rw("keyvalue").ToString)
                        cblist.Add(New ComboboxEntry(cb.Name, rw("Keyvalue").ToString, rw("Keyvalue").ToString))
                        cb.AutoCompleteCustomSource.Add(rw("Searchvalue1").ToString)
                        cblist.Add(New ComboboxEntry(cb.Name, rw("Keyvalue").ToString, rw("Searchvalue1").ToString))

                        cb.AutoCompleteCustomSource.Add(rw("Keyvalue").ToString & " " & rw("Searchvalue1").ToString)
                        cblist.Add(New ComboboxEntry(cb.Name, rw("Keyvalue").ToString, rw("Keyvalue").ToString & " " & rw("Searchvalue1").ToString))

                    Next
                Next

            Else

                If dr("Feldbezug").ToString <> "" Then
                    ' Fixed value list. For example, Feldbezug "a;b" offers the two entries a and
                    ' b.
                    splits = dr("Feldbezug").ToString.Split(";")
                    valcbname = "cbvalue" & nr
                    CtrlList.Clear()
                    GetControl(Me, "cbvalue" & nr, CtrlList)
                    For Each cb As ComboBox In CtrlList
                        cb.DataSource = Nothing
                        cb.Items.Clear() 'remove all items from combo box not relateded to current field type
                        For Each s As String In splits
                            cb.Items.Add(s)
                        Next
                    Next
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the first AuswertungParameter row whose Bezeichnung equals key. It returns Nothing
    ''' when no row matches, for example for an empty or typed-in parameter name.
    ''' </summary>
    Private Function Findrow(ByVal key As String) As DataRow
        Dim ret, r As DataRow 'hole den Datensatz zum AuswertungsParametter
        For Each r In auswertungen.AuswertungParameter.Rows
            If r("Bezeichnung") = key Then
                ret = r
                Exit For
            End If
        Next
        Return ret
    End Function
    ''' <summary>
    ''' Returns the last character of a control name as the row digit, so "cbvalue4" gives "4".
    ''' Every row control name must therefore end in exactly one digit.
    ''' </summary>
    Private Function ParamNr(ByVal s As String) As String
        Dim ret As String
        ret = s.Substring(Len(s) - 1, 1)
        Return ret
    End Function

    ''' <summary>
    ''' Builds SQLWhere, ParamCollection (one readable line per row) and FullParam from the grid.
    ''' Row 1 counts when its parameter, operator and value are filled. Each later row n also needs
    ''' the and/or box of row n-1, whose "und" or "oder" becomes " and " or " or ". Conditions are
    ''' appended left to right without parentheses. For example, A = 1, "oder", B = 2 gives "A = 1
    ''' or B = 2".
    ''' </summary>
    Private Sub Get_SQLWhere()
        Dim criteria As String
        ' Cleared first so that repeated calls do not accumulate lines from an earlier run.
        auswertungen.ParamCollection.Clear()
        SQLWhere = ""
        If (cbparam1.Text <> "" And cbop1.Text <> "" And cbvalue1.Text <> "") Then
            auswertungen.ParamCollection.Add(cbparam1.Text & " " & cbop1.Text & " " & cbvalue1.Text)
            criteria = cbparam1.Text & " " & cbop1.Text & " " & cbvalue1.Text
            SQLWhere = SQLWhere & Me.get_where(1)

        End If
        If (cbandor1.Text <> "" And cbparam2.Text <> "" And cbop2.Text <> "" And cbvalue2.Text <> "") Then
            ' An and/or text other than the two fixed words adds nothing to SQLWhere. The row
            ' still goes into ParamCollection and FullParam.
            If (cbandor1.Text = "und") Then
                SQLWhere = (SQLWhere & " and " & Me.get_where(2))
            End If
            If (cbandor1.Text = "oder") Then
                SQLWhere = (SQLWhere & " or " & Me.get_where(2))
            End If
            auswertungen.ParamCollection.Add(cbandor1.Text & " " & cbparam2.Text & " " & cbop2.Text & " " & cbvalue2.Text)
            ' Only the second row is joined to the summary with this separator text. Rows 3 to 7
            ' are joined with a plain space.
            criteria = criteria & "' & Chr(10) & Chr(13) & '" & cbandor1.Text & " " & cbparam2.Text & " " & cbop2.Text & " " & cbvalue2.Text
        End If
        If (cbandor2.Text <> "" And cbparam3.Text <> "" And cbop3.Text <> "" And cbvalue3.Text <> "") Then
            If (cbandor2.Text = "und") Then
                SQLWhere = (SQLWhere & " and " & Me.get_where(3))
            End If
            If (cbandor2.Text = "oder") Then
                SQLWhere = (SQLWhere & " or " & Me.get_where(3))
            End If
            auswertungen.ParamCollection.Add(cbandor2.Text & " " & cbparam3.Text & " " & cbop3.Text & " " & cbvalue3.Text)
            criteria = criteria & " " & cbandor2.Text & " " & cbparam3.Text & " " & cbop3.Text & " " & cbvalue3.Text
        End If
        If (cbandor3.Text <> "" And cbparam4.Text <> "" And cbop4.Text <> "" And cbvalue4.Text <> "") Then
            If (cbandor3.Text = "und") Then
                SQLWhere = (SQLWhere & " and " & Me.get_where(4))
            End If
            If (cbandor3.Text = "oder") Then
                SQLWhere = (SQLWhere & " or " & Me.get_where(4))
            End If
            auswertungen.ParamCollection.Add(cbandor3.Text & " " & cbparam4.Text & " " & cbop4.Text & " " & cbvalue4.Text)
            criteria = criteria & " " & cbandor3.Text & " " & cbparam4.Text & " " & cbop4.Text & " " & cbvalue4.Text
        End If
        If (cbandor4.Text <> "" And cbparam5.Text <> "" And cbop5.Text <> "" And cbvalue5.Text <> "") Then
            If (cbandor4.Text = "und") Then
                SQLWhere = (SQLWhere & " and " & Me.get_where(5))
            End If
            If (cbandor4.Text = "oder") Then
                SQLWhere = (SQLWhere & " or " & Me.get_where(5))
            End If
            auswertungen.ParamCollection.Add(cbandor4.Text & " " & cbparam5.Text & " " & cbop5.Text & " " & cbvalue5.Text)
            criteria = criteria & " " & cbandor4.Text & " " & cbparam5.Text & " " & cbop5.Text & " " & cbvalue5.Text
        End If
        If (cbandor5.Text <> "" And cbparam6.Text <> "" And cbop6.Text <> "" And cbvalue6.Text <> "") Then
            If (cbandor5.Text = "und") Then
                SQLWhere = (SQLWhere & " and " & Me.get_where(6))
            End If
            If (cbandor5.Text = "oder") Then
                SQLWhere = (SQLWhere & " or " & Me.get_where(6))
            End If
            auswertungen.ParamCollection.Add(cbandor5.Text & " " & cbparam6.Text & " " & cbop6.Text & " " & cbvalue6.Text)
            criteria = criteria & " " & cbandor5.Text & " " & cbparam6.Text & " " & cbop6.Text & " " & cbvalue6.Text
        End If
        If (cbandor6.Text <> "" And cbparam7.Text <> "" And cbop7.Text <> "" And cbvalue7.Text <> "") Then
            If (cbandor6.Text = "und") Then
                SQLWhere = (SQLWhere & " and " & Me.get_where(7))
            End If
            If (cbandor6.Text = "oder") Then
                SQLWhere = (SQLWhere & " or " & Me.get_where(7))
            End If
            auswertungen.ParamCollection.Add(cbandor6.Text & " " & cbparam7.Text & " " & cbop7.Text & " " & cbvalue7.Text)
            criteria = criteria & " " & cbandor6.Text & " " & cbparam7.Text & " " & cbop7.Text & " " & cbvalue7.Text
        End If
        ' FullParam is the one-line summary of the counted rows. It stays Nothing when no row is
        ' complete.
        auswertungen.FullParam = criteria
    End Sub
    ''' <summary>
    ''' Turns row nr into one SQL condition. The row's three boxes are found by name, and the
    ''' parameter row is found by its Bezeichnung. dbfeldname and Paramtype are ";"-lists that pick
    ''' the field and type. With two fields and a picked list entry, the first field gets
    ''' SelectedValue; otherwise the typed text goes to the second or only field. Example: "F1;F2",
    ''' "INTEGER;VARCHAR", typed Abc gives "F2 = 'Abc'".
    ''' </summary>
    Private Function get_where(ByVal nr As Integer) As String
        Dim hstr, retstr, h, DB_Feldnamen_Array(), ParamTypeArray(), d, feldname As String
        Dim paramcontrol, opcontrol As ComboBox
        paramcontrol = New ComboBox
        opcontrol = New ComboBox
        Dim dt As Date
        Dim n As Long
        Dim valuecontrol2 As New System.Windows.Forms.ComboBox
        hstr = ""
        feldname = ""
        h = opcontrol.Text
        CtrlList.Clear()
        GetControl(Me, "cbparam" & Trim(Str(nr)), CtrlList)
        ' The list is cleared before each lookup, so index 0 is the control that was just searched
        ' for.
        paramcontrol = CtrlList(0)

        CtrlList.Clear()
        GetControl(Me, "cbop" & Trim(Str(nr)), CtrlList)
        opcontrol = CtrlList(0)

        CtrlList.Clear()
        GetControl(Me, "cbvalue" & Trim(Str(nr)), CtrlList)
        valuecontrol2 = CtrlList(0)


        dr = Findrow(paramcontrol.Text)
        h = opcontrol.Text
        d = ""
        ParamTypeArray = dr("Paramtype").ToString.Split(";")
        DB_Feldnamen_Array = dr("dbfeldname").ToString.Split(";")
        If DB_Feldnamen_Array.Length > 1 And valuecontrol2.SelectedIndex > -1 Then
            hstr = valuecontrol2.SelectedValue
            feldname = DB_Feldnamen_Array(0)
            d = ParamTypeArray(0)
        Else
            hstr = valuecontrol2.Text
            If DB_Feldnamen_Array.Length > 1 Then
                feldname = DB_Feldnamen_Array(1)
                d = ParamTypeArray(1)
            Else
                feldname = DB_Feldnamen_Array(0)
                d = ParamTypeArray(0)
            End If
        End If

        ' The operator is placed into the SQL text unchanged, so it must be one of the entries in
        ' the parameter's "Operator" column. Anything else raises ArgumentException, which
        ' propagates out through Get_SQLWhere.
        If Array.IndexOf(dr("Operator").ToString.Split(";"), h) < 0 Then
            Throw New ArgumentException("Ungültiger Operator: " & h)
        End If

        Select Case UCase(d)
            Case "VARCHAR", "STRING", "CHAR"
                ' Text values are quoted with embedded single quotes doubled, so a'b becomes
                ' 'a''b'.
                retstr = feldname & " " + h + " '" + Replace(hstr, "'", "''") + "'"
            Case "INTEGER", "INT"
                ' Numeric text such as 42 is inserted without quotes. Text that does not parse as
                ' Long is quoted like a string instead.
                If Long.TryParse(Trim(hstr), n) Then
                    retstr = feldname & " " + h + " " + hstr
                Else
                    retstr = feldname & " " + h + " '" + Replace(hstr, "'", "''") + "'"
                End If
            ' A named relative period becomes a BETWEEN over two calls of the database function
            ' dbo.get_dateperiode, with 1 and 0 as the second argument.
            Case "DATEPART"
                Select Case hstr
                    Case "letzte Woche"
                        retstr = feldname & " between dbo.get_dateperiode('LastWeek',1) and dbo.get_dateperiode('LastWeek',0)"
                    Case "letzter Monat"
                        retstr = feldname & " between dbo.get_dateperiode('LastMonth',1) and dbo.get_dateperiode('LastMonth',0)"
                    Case "letztes Quartal"
                        retstr = feldname & " between dbo.get_dateperiode('LastQuarter',1) and dbo.get_dateperiode('LastQuarter',0)"
                    Case "letztes Jahr"
                        retstr = feldname & " between dbo.get_dateperiode('LastYear',1) and dbo.get_dateperiode('LastYear',0)"

                    Case "aktuelle Woche"
                        retstr = feldname & " between dbo.get_dateperiode('ActWeek',1) and dbo.get_dateperiode('ActWeek',0)"
                    Case "aktueller Monat"
                        retstr = feldname & " between dbo.get_dateperiode('ActMonth',1) and dbo.get_dateperiode('ActMonth',0)"
                    Case "aktuelles Quartal"
                        retstr = feldname & " between dbo.get_dateperiode('ActQuarter',1) and dbo.get_dateperiode('ActQuarter',0)"
                    Case "aktuelles Jahr"
                        retstr = feldname & " between dbo.get_dateperiode('ActYear',1) and dbo.get_dateperiode('ActYear',0)"
                    Case Else

                End Select
            ' The date text is read by SQL Server style 104 (dd.mm.yyyy). "=" covers the whole day
            ' from 00:00:00 to 23:59:59, and "<>" covers everything outside it. ">" and "<="
            ' compare against the end of the day, while ">=" and "<" compare against its start.
            ' The time part stored in the column therefore does not change the outcome.
            Case "DATUM"
                hstr = Replace(hstr, "'", "''")
                Select Case h
                    Case "="
                        retstr = feldname & " >=  convert(datetime,'" & hstr & " 00:00:00',104) and " & feldname & " <=  convert(datetime,'" & hstr & " 23:59:59',104)"
                    Case "<>"
                        retstr = "(" & feldname & " <  convert(datetime,'" & hstr & " 00:00:00',104) or " & feldname & " >  convert(datetime,'" & hstr & " 23:59:59',104))"
                    Case ">="
                        retstr = feldname & " " & h & " convert(datetime,'" & hstr & " 00:00:00',104)"
                    Case ">"
                        retstr = feldname & " " & h & " convert(datetime,'" & hstr & " 23:59:59',104)"
                    Case "<"
                        retstr = feldname & " " & h & " convert(datetime,'" & hstr & " 00:00:00',104)"
                    Case "<="
                        retstr = feldname & " " & h & " convert(datetime,'" & hstr & " 23:59:59',104)"
                    Case Else
                        retstr = feldname & " " & h & " convert(datetime,'" & hstr & " 00:00:00',104)"
                End Select
            ' Moves the value one day ahead and compares against that midnight, so "<" includes
            ' the whole given day. CDate reads the text with the current culture.
            Case "DATUM+1"
                dt = CDate(hstr)
                dt = DateAdd(DateInterval.Day, 1, dt)
                hstr = dt.ToString("dd.MM.yyyy")
                retstr = feldname & " " & h & " convert(datetime,'" & hstr & " 00:00:00',104)"
            ' TRUE or JA, in any letter case, map to 1. Every other text maps to 0.
            Case "BOOLEAN"
                If UCase(hstr) = "TRUE" Or UCase(hstr) = "JA" Then
                    retstr = feldname & " " & h & " 1"
                Else
                    retstr = feldname & " " & h & " 0"
                End If
        End Select
        Return retstr
    End Function

    ''' <summary>
    ''' Opens frmCalendar when the row's parameter has Paramtype "Datum" and writes the chosen day
    ''' into the value box. Errors in the lookups, such as Findrow returning Nothing when no
    ''' parameter is chosen, are swallowed.
    ''' </summary>
    Private Sub cbvalue1_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbvalue1.DropDown, cbvalue2.DropDown, cbvalue3.DropDown, cbvalue4.DropDown, cbvalue5.DropDown, cbvalue6.DropDown, cbvalue7.DropDown
        Dim srcstring As String
        Dim nr As Integer
        Dim paramcontrol As ComboBox
        Dim cb_operator As ComboBox
        Dim cbvalue As ComboBox
        Try
            srcstring = ParamNr(sender.name)
            ' The digit text converts implicitly to Integer and is used to rebuild the control
            ' names.
            nr = srcstring
            paramcontrol = New ComboBox
            cb_operator = New ComboBox
            cbvalue = New ComboBox
            CtrlList.Clear()
            GetControl(Me, "cbparam" & Trim(Str(nr)), CtrlList)
            paramcontrol = CtrlList(0)

            CtrlList.Clear()
            GetControl(Me, "cbvalue" & Trim(Str(nr)), CtrlList)
            cbvalue = CtrlList(0)

            Dim dt As System.DateTime
            dr = Findrow(paramcontrol.Text)
            If dr("Paramtype") = "Datum" Then
                'do the work to get the pos within cbvalue
                Dim vpos As Point
                vpos = cbvalue.PointToClient(Cursor.Position)
                Dim cal As frmCalendar = New frmCalendar
                cal.Top = Me.Top + cbvalue.Top + 200
                cal.Left = Me.Left + cbvalue.Width + 399
                cal.ShowDialog()
                ' On OK the value box is looked up again and set to the start of the calendar
                ' selection. Assigning the Date to Text converts it with the current culture.
                If cal.DialogResult = Windows.Forms.DialogResult.OK Then
                    CtrlList.Clear()
                    GetControl(Me, "cbvalue" & Trim(Str(nr)), CtrlList)
                    cbvalue = CtrlList(0)
                    cbvalue.Text = cal.MonthCalendar1.SelectionRange.Start.Date
                    cbvalue.Focus()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Clears all rows back to their state right after the report was selected, and deselects the
    ''' saved set.
    ''' </summary>
    Private Sub BtnInitParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnInitParam.Click
        Init_Params()
    End Sub

    ''' <summary>
    ''' Choosing an and/or in row n enables all four boxes of row n+1. s gets the row digit, and s +
    ''' 1 adds numerically, so "2" plus 1 stores "3" and enables cbparam3, cbop3, cbvalue3 and
    ''' cbandor3. For the last and/or box, the and/or search of the following row finds nothing.
    ''' </summary>
    Private Sub cbandor1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbandor1.SelectedIndexChanged, cbandor2.SelectedIndexChanged, cbandor3.SelectedIndexChanged, cbandor3.SelectedIndexChanged, cbandor4.SelectedIndexChanged, cbandor5.SelectedIndexChanged, cbandor6.SelectedIndexChanged
        Dim parcontrol As ComboBox
        Dim opcontrol As ComboBox
        Dim valcontrol, controlsForCurrentName As ComboBox
        If On_Load Then
            Exit Sub
        End If
        WhereModified = False
        PictureBox1.Visible = False
        s = Me.ParamNr(sender.name)
        s = s + 1
        'Param ist an
        CtrlList.Clear()
        GetControl(Me, "cbparam" & s, CtrlList)
        For Each parcontrol In CtrlList
            parcontrol.Enabled = True
        Next
        'operator ist an
        CtrlList.Clear()
        GetControl(Me, "cbop" & s, CtrlList)
        For Each opcontrol In CtrlList
            opcontrol.Enabled = True
        Next
        'wert ist an
        CtrlList.Clear()
        GetControl(Me, "cbvalue" & s, CtrlList)
        For Each valcontrol In CtrlList
            valcontrol.Enabled = True
        Next
        'andor ist an
        CtrlList.Clear()
        GetControl(Me, "cbandor" & s, CtrlList)
        For Each controlsForCurrentName In CtrlList
            controlsForCurrentName.Enabled = True
        Next
    End Sub

    ''' <summary>
    ''' Clears and disables row s+1 and empties the and/or box of row s that links to it, so
    ''' Get_SQLWhere skips that row. For example, BtnParamDel3 clears row 4 and cbandor3. Rows after
    ''' it keep their contents. On_Load is False here, so clearing a value box that had text runs
    ''' its handler, which drops any custom WHERE.
    ''' </summary>
    Private Sub Init_ParamRow(ByVal s As String)
        s = s + 1
        CtrlList.Clear()
        GetControl(Me, "cbparam" & s, CtrlList)
        For Each cb As ComboBox In CtrlList
            Try
                cb.Text = ""
            Catch ex As Exception
            End Try
            cb.Enabled = False
        Next

        'leere operator
        CtrlList.Clear()
        GetControl(Me, "cbop" & s, CtrlList)
        For Each cbVar As ComboBox In CtrlList
            cbVar.Text = ""
            cbVar.Enabled = False
        Next

        'leere wert
        CtrlList.Clear()
        GetControl(Me, "cbvalue" & s, CtrlList)
        For Each cbValue As ComboBox In CtrlList
            cbValue.Text = ""
            cbValue.Enabled = False
        Next

        'leere andor (the one in this row, before its parameter)
        CtrlList.Clear()
        ' & binds more loosely than -, so s - 1 is computed first. With s "4" this gives
        ' "cbandor3".
        GetControl(Me, "cbandor" & s - 1, CtrlList)
        For Each cbValue As ComboBox In CtrlList
            cbValue.Text = ""
        Next
    End Sub

    Private Sub BtnParamDel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnParamDel1.Click, BtnParamDel2.Click, BtnParamDel3.Click, BtnParamDel4.Click, BtnParamDel5.Click, BtnParamDel6.Click
        Init_ParamRow(Me.ParamNr(sender.name))
    End Sub


    ''' <summary>
    ''' Serialises the grid as four "|"-separated sections: and/or, parameters, operators, values.
    ''' Each section lists "digit~text;" entries in control order, for example
    ''' "1~und;2~;…|1~A;…|1~=;…|1~42;…". The set is stored with both titles and the print flag under
    ''' an entered name. The current SQLWhere is stored only when WhereModified is True; otherwise
    ''' an empty string is stored.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim saveString As String
        ' Keeps the selector's change handler silent while the selector is rebound below.
        On_Load = True
        CtrlList.Clear()
        GetControl(Me, "cbandor*", CtrlList)
        For Each c As ComboBox In CtrlList
            saveString = saveString & Me.ParamNr(c.Name) & "~" & c.Text & ";"
        Next
        saveString = saveString & "|"

        CtrlList.Clear()
        GetControl(Me, "cbparam*", CtrlList)
        For Each c As ComboBox In CtrlList
            saveString = saveString & Me.ParamNr(c.Name) & "~" & c.Text & ";"
        Next

        saveString = saveString & "|"
        CtrlList.Clear()
        GetControl(Me, "cbop*", CtrlList)
        For Each c As ComboBox In CtrlList
            saveString = saveString & Me.ParamNr(c.Name) & "~" & c.Text & ";"
        Next

        saveString = saveString & "|"
        CtrlList.Clear()
        ' The "cbval*" prefix matches the cbvalue boxes.
        GetControl(Me, "cbval*", CtrlList)
        For Each c As ComboBox In CtrlList
            saveString = saveString & Me.ParamNr(c.Name) & "~" & c.Text & ";"
        Next
        Dim Bezeichner As String
        Bezeichner = InputBox("Bezeichnung für die Parameter:", "Auswertungsparameter sichern", "")

        If WhereModified = False Then
            ' Cancelling the InputBox returns an empty string, so nothing is saved. The selector
            ' is still rebound below.
            If Bezeichner <> "" Then
                auswertungen.Save_MAParameter(auswertungen.Auswertung.iAuswertungNr.Value, Bezeichner, saveString, Me.txtTitel1.Text, Me.txtTitel2.Text, checkboxprintparam.Checked, "")
            End If
        Else
            If Bezeichner <> "" Then
                auswertungen.Save_MAParameter(auswertungen.Auswertung.iAuswertungNr.Value, Bezeichner, saveString, Me.txtTitel1.Text, Me.txtTitel2.Text, checkboxprintparam.Checked, SQLWhere)
            End If
        End If

        ' The set table is read again after the save, and the selector is rebound to it.
        If (auswertungen.MitarbeiterAuswertungsparameter.Rows.Count > 0) Then
            ComboboxMAParameter.Visible = True
            Try
                ComboboxMAParameter.DataSource = Nothing
                ComboboxMAParameter.DataSource = auswertungen.MitarbeiterAuswertungsparameter
                ComboboxMAParameter.DisplayMember = "Beschreibung"
                ComboboxMAParameter.ValueMember = "Mitarbeiter_AuswertungsparameterNr"
            Catch ex As Exception

            End Try
        Else
            ComboboxMAParameter.Visible = False
        End If

        ' With the guard off, the newly saved set is selected by its name. Its handler is also
        ' called directly, so the grid is reloaded from what was stored.
        On_Load = False
        Try
            For Each r As DataRow In auswertungen.MitarbeiterAuswertungsparameter.Rows
                If r("Beschreibung") = Bezeichner Then
                    ComboboxMAParameter.SelectedValue = r(0)
                    ComboboxMAParameter_SelectedIndexChanged(sender, e)
                End If
            Next
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Loads a saved parameter set. It finds the selected row and restores the titles, the print
    ''' flag and any stored SQLWhere. It then resets the grid without touching the selector, splits
    ''' Parameterdaten into its four sections and refills the rows from position 6 down to 0. Any
    ''' error, such as a section with fewer than seven entries, is swallowed and leaves the grid
    ''' partly filled.
    ''' </summary>
    Private Sub ComboboxMAParameter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboboxMAParameter.SelectedIndexChanged
        'variablen
        If On_Load Then
            Exit Sub
        End If
        Dim WS As Boolean = False
        Dim opa As String 'gesicherte Parameter
        Dim pa As String 'gesicherte Operatoren
        Dim andoroparam As String
        Dim oandorparam As String
        Dim dr As DataRow
        Dim mstr As String 'ganzer parameter string für aktuelle parameterkombiantion
        Dim i As Integer
        Dim LL As List(Of Control)
        Dim cbm As ComboBox
        WhereModified = False
        PictureBox1.Visible = False
        Try
            mstr = ""
            For Each dr In auswertungen.MitarbeiterAuswertungsparameter.Rows
                If dr("Mitarbeiter_AuswertungsparameterNr") = ComboboxMAParameter.SelectedValue Then

                    ' Parameterdaten has the layout written by btnSave_Click: positions 0 to 3
                    ' hold the and/or, parameter, operator and value sections.
                    mstr = dr("Parameterdaten")
                    txtTitel1.Text = dr("Titelzeile1")
                    txtTitel2.Text = dr("Titelzeile2")
                    checkboxprintparam.Checked = dr("ParamPrint")
                    If dr("SQLWhere").ToString <> "" Then
                        SQLWhere = dr("SQLWhere").ToString
                        WhereModified = True
                        WS = True
                        PictureBox1.Visible = True
                    End If

                End If
            Next


            If mstr = "" Then
                Exit Sub
            End If
            ' 0 converts to False, so ComboboxMAParameter keeps its selection while the rows are
            ' cleared.
            Init_Params(0)


            Dim sp() As String = mstr.Split("|")
            oandorparam = sp(0) 'andor 
            andoroparam = sp(3) '  aktuelle parameterwerte (Values) aus Sicherung
            pa = sp(2) ' operator
            opa = sp(1) ' parameter


            ' Index into each section's ";"-list. The value list decides whether a position is
            ' restored. The parameter and operator lists are read at the same index, so all
            ' sections must list their boxes in the same order.
            Dim ctrlcount As Integer = 6
            For i = 6 To 0 Step -1
                Dim prmlist() As String = andoroparam.ToString.Split(";")
                ' A value entry has the form digit~text, and more than two characters means the
                ' box had a value. For example, "3~42" is restored and "3~" is skipped.
                If prmlist(ctrlcount).ToString.Length > 2 Then
                    Dim selpm() As String = prmlist(ctrlcount).Split("~")
                    Dim p_nr As Integer = selpm(0)
                    Dim val As String = selpm(1)
                    Dim op As String() = pa.Split(";")
                    Dim progval As String() = op(ctrlcount).Split("~")

                    Dim p As String() = opa.Split(";")
                    Dim aktparam As String() = p(ctrlcount).Split("~")

                    Dim andor As String
                    ' Position 0 has no and/or entry before it, so andor stays Nothing there.
                    If ctrlcount > 0 Then
                        Dim param As String() = oandorparam.Split(";")
                        Dim and_or As String() = param(ctrlcount - 1).Split("~")
                        andor = and_or(1)
                    End If


                    'param auswerten (besetzuung)
                    LL = New List(Of Control)
                    ' Setting the parameter fires its change handler, because On_Load is False.
                    ' That handler rebuilds this row's operator and value lists, so the operator
                    ' and value can only be matched afterwards. A text that is not among the items
                    ' is written as plain text.
                    GetControl(Me, "cbparam" & Trim(Str(p_nr)), LL)
                    cbm = LL(0)
                    Dim found As Boolean = False
                    Dim ii As Integer = 0
                    For ii = 0 To cbm.Items.Count - 1
                        If cbm.Items(ii).ToString = aktparam(1) Then
                            cbm.SelectedIndex = ii
                            found = True
                        End If
                    Next
                    If Not found Then
                        cbm.Text = aktparam(1)

                    End If

                    'op auswerten (besetzung)

                    LL.Clear()
                    GetControl(Me, "cbop" & Trim(Str(p_nr)), LL)
                    cbm = LL(0)
                    found = False
                    For ii = 0 To cbm.Items.Count - 1
                        If cbm.Items(ii).ToString = progval(1) Then
                            cbm.SelectedIndex = ii
                            found = True
                        End If
                    Next
                    If Not found Then
                        cbm.Text = progval(1)
                    End If

                    'value auswerten (besetzung)
                    LL.Clear()
                    GetControl(Me, "cbvalue" & Trim(Str(p_nr)), LL)
                    cbm = LL(0)
                    found = False
                    For ii = 0 To cbm.Items.Count - 1
                        If cbm.Items(ii).ToString = val Then
                            cbm.SelectedIndex = ii
                            found = True
                        End If
                    Next
                    If Not found Then
                        cbm.Text = val
                    End If

                    'andor auswerten (besetzung)
                    LL.Clear()
                    GetControl(Me, "cbandor" & Trim(Str(p_nr)), LL)
                    ' The last row (7) has no and/or of its own.
                    If LL.Count > 0 Then
                    cbm = LL(0)
                    found = False
                    For ii = 0 To cbm.Items.Count - 1
                        If cbm.Items(ii).ToString = andor Then
                            cbm.SelectedIndex = ii
                            found = True
                        End If
                    Next
                    If Not found Then
                        cbm.Text = andor
                    End If
                    End If


                End If
                ctrlcount -= 1
            Next

            ' The handlers fired during the refill reset WhereModified and hid PictureBox1. A
            ' stored SQLWhere is therefore flagged again here.
            If WS = True Then
                WhereModified = True
                PictureBox1.Visible = True
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The delete button is visible only together with the saved-set selector.
    ''' </summary>
    Private Sub ComboboxMAParameter_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboboxMAParameter.VisibleChanged
        btnDeleteSavedParam.Visible = ComboboxMAParameter.Visible
    End Sub
    ''' <summary>
    ''' Deletes the selected saved set and restores the default titles and print flag. On_Load stops
    ''' the selector's handler from loading a set while the list is rebound and its selection
    ''' cleared. The grid rows are left as they are.
    ''' </summary>
    Private Sub btnDeleteSavedParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSavedParam.Click
        On_Load = True
        If ComboboxMAParameter.SelectedIndex = -1 Then
            On_Load = False
            Exit Sub
        End If
        auswertungen.Delete_Parameter(ComboboxMAParameter.SelectedValue)
        txtTitel1.Text = TreeAuswertungen.SelectedNode.Text
        txtTitel2.Text = ""
        checkboxprintparam.Checked = True
        If (auswertungen.MitarbeiterAuswertungsparameter.Rows.Count > 0) Then
            ComboboxMAParameter.Visible = True
            Try
                ComboboxMAParameter.DataSource = Nothing
                ComboboxMAParameter.DataSource = auswertungen.MitarbeiterAuswertungsparameter
                ComboboxMAParameter.DisplayMember = "Beschreibung"
                ComboboxMAParameter.ValueMember = "Mitarbeiter_AuswertungsparameterNr"
                ComboboxMAParameter.SelectedIndex = -1
            Catch ex As Exception

            End Try
        Else
            ComboboxMAParameter.Visible = False
        End If
        On_Load = False
    End Sub

    Private Sub AlleKnotenSchliessenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlleKnotenSchliessenToolStripMenuItem.Click
        TreeAuswertungen.CollapseAll()
    End Sub

    Private Sub AlleKnotenÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlleKnotenÖffnenToolStripMenuItem.Click
        TreeAuswertungen.ExpandAll()
    End Sub

    ''' <summary>
    ''' Opens the SQL editor on the current WHERE, which is generated first unless it is already
    ''' custom. OK with text makes that text the custom WHERE and shows PictureBox1. OK with empty
    ''' text returns to the generated WHERE. Cancel changes nothing.
    ''' </summary>
    Private Sub btnEditSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditSQL.Click
        If WhereModified = False Then
            Me.Get_SQLWhere()
        End If

        Dim fw As New frmEditWhere
        fw.sql = SQLWhere
        fw.ShowDialog()
        If (fw.DialogResult = Windows.Forms.DialogResult.OK) Then
            If fw.sql <> "" Then
                SQLWhere = fw.sql
                WhereModified = True
                PictureBox1.Visible = True
            Else
                WhereModified = False
                PictureBox1.Visible = False
            End If
        End If
        fw.Dispose()

    End Sub

    ''' <summary>
    ''' An operator change outside a programmatic refill discards any custom WHERE. The next action
    ''' regenerates the WHERE from the grid.
    ''' </summary>
    Private Sub cbop1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbop1.SelectedIndexChanged, cbop2.SelectedIndexChanged, cbop3.SelectedIndexChanged, cbop4.SelectedIndexChanged, cbop5.SelectedIndexChanged, cbop6.SelectedIndexChanged, cbop7.SelectedIndexChanged
        ' if cbop has changed , the report must be setup again
        If On_Load Then
            Exit Sub
        End If
        WhereModified = False
        PictureBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Same rule for the value boxes, whether the text is typed or a list entry is picked.
    ''' </summary>
    Private Sub cbvalue1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbvalue5.TextChanged, cbvalue4.TextChanged, cbvalue3.TextChanged, cbvalue2.TextChanged, cbvalue1.TextChanged, cbvalue6.TextChanged, cbvalue7.TextChanged, cbvalue1.SelectedIndexChanged, cbvalue2.SelectedIndexChanged, cbvalue3.SelectedIndexChanged, cbvalue4.SelectedIndexChanged, cbvalue5.SelectedIndexChanged, cbvalue6.SelectedIndexChanged, cbvalue7.SelectedIndexChanged
        If On_Load Then
            Exit Sub
        End If
        WhereModified = False
        PictureBox1.Visible = False
    End Sub

    ''' <summary>
    ''' Same data path as showreport, but the last constructor argument is True and DesignReport is
    ''' called.
    ''' </summary>
    Private Sub tsbtnReportDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbtnReportDesign.Click
        Me.Cursor = Cursors.WaitCursor
        auswertungen.TitelZeile1 = txtTitel1.Text
        auswertungen.TitelZeile2 = txtTitel2.Text
        If WhereModified = False Then
            Me.Get_SQLWhere()
        End If
        Auswertungsdaten = auswertungen.Get_Auswertungsdaten(auswertungen.Auswertung.sSQL.Value, SQLWhere, auswertungen.Auswertung.sSQLType.Value)
        Dim CRForm As New frmcrreporting(Auswertungsdaten, auswertungen.Auswertung.iAuswertungNr.Value, auswertungen, checkboxprintparam.Checked, True)
        CRForm.Text = "Auswertung " & Me.TreeAuswertungen.SelectedNode.Text
        CRForm.MdiParent = Me.MdiParent
        Me.Cursor = Cursors.Default
        CRForm.Show()
        CRForm.DesignReport()
    End Sub

    Private Sub TSBtnSetSecurityObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSBtnSetSecurityObject.Click
        Dim pw As String = InputBox("Passwort:", "")
        ' The security tools run only when the entered text matches the expected one; otherwise
        ' the click does nothing.
        If pw <> "<PASSWORD>" Then
            Exit Sub
        End If
        sec.List_Form_Controls(Me)
        sec.Print_Screen(Me)
    End Sub

    ''' <summary>
    ''' F1 in the first value box opens frmDataSelect on a copy of the bound lookup table rather
    ''' than the bound table itself. A non-empty choice is written into the box as text. Only
    ''' cbvalue1 handles this key.
    ''' </summary>
    Private Sub cbvalue1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbvalue1.KeyDown
        If e.KeyCode Then
            Select Case e.KeyCode
                Case Keys.F1
                    ' A parameter without a value list has nothing to pick from.
                    If cbvalue1.DataSource Is Nothing Then Exit Select
                    Dim orgdt As New DataTable
                    orgdt = cbvalue1.DataSource
                    Dim dt As New DataTable
                    dt = orgdt.Copy
                    Dim frmSelect As New frmDataSelect
                    frmSelect.C1Daten.DataSource = dt
                    frmSelect.C1Daten.DataMember = dt.TableName
                    frmSelect.ShowDialog()
                    If frmSelect.SelectedValue <> "" Then
                        cbvalue1.Text = frmSelect.SelectedValue
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' On leaving a value box, its text is compared with the cblist entries registered for that
    ''' box. A match sets SelectedValue to the entry's key, so forms like "key name" or a search
    ''' value select the right lookup row. A later match overwrites an earlier one. Boxes without a
    ''' lookup list have no entries and stay unchanged.
    ''' </summary>
    Private Sub cbvalue1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbvalue7.Leave, cbvalue6.Leave, cbvalue5.Leave, cbvalue4.Leave, cbvalue3.Leave, cbvalue2.Leave, cbvalue1.Leave
        Dim srcstring As String
        Dim nr As Integer
        Dim cbvalue As ComboBox
        Dim paramcontrol As ComboBox
        Dim valuecontrol As ComboBox
        Dim curblcombo As ComboboxEntry
        Dim l1 As Integer
        Try
            srcstring = ParamNr(sender.name)
            nr = srcstring
            cbvalue = New ComboBox
            paramcontrol = New ComboBox
            valuecontrol = New ComboBox

            CtrlList.Clear()
            GetControl(Me, "cbvalue" & Trim(Str(nr)), CtrlList)
            valuecontrol = CtrlList(0)
            For l1 = 1 To cblist.Count
                curblcombo = cblist(l1)
                If curblcombo.ComboboxName = valuecontrol.Name And curblcombo.Name = valuecontrol.Text Then
                    valuecontrol.SelectedValue = curblcombo.Keyvalue
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub
End Class

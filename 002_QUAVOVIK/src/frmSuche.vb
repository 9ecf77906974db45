' Searches a caller-supplied DataTable for rows whose Bezeichnung or ErweiterteSuche text contains
' the search term, ignoring case, and lists the hits in a grid. Each hit gets a type text taken
' from the root of its node in a caller-supplied tree. SuchData and SuchTree must be set before
' the form loads if the search box already holds text, because Load then runs the search at once.
' Grid actions select the hit's node in that tree or open it in a new MDI child window.
Imports DevComponents.AdvTree
Public Class frmSuche


    Public Property SuchData() As DataTable
        Get
            Return m_suchdata
        End Get
        Set(ByVal value As DataTable)
            m_suchdata = value
        End Set
    End Property
    Private m_suchdata As DataTable

    Public Property SuchTree() As DevComponents.AdvTree.AdvTree
        Get
            Return m_suchtree
        End Get
        Set(ByVal value As DevComponents.AdvTree.AdvTree)
            m_suchtree = value
        End Set
    End Property
    Private m_suchtree As DevComponents.AdvTree.AdvTree

    ''' <summary>
    ''' Columns are added once in Load and each search only clears the rows, so the grid keeps
    ''' binding to the same table.
    ''' </summary>
    Private dt As New DataTable
    Private u As New clsUebersichtRE

    Private Sub frmSuche_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dt.Columns.Add("Key")
        dt.Columns.Add("Typ")
        dt.Columns.Add("Bezeichnung")

        If txtSuchbegriff.Text <> "" Then
            btnSuche_Click(sender, e)
        End If

    End Sub

    Private Sub btnSuche_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                               Handles btnSuche.Click

        dt.Rows.Clear()
        For Each dr As DataRow In SuchData.Rows
            ' InStr is 1-based and returns 0 when the term is absent, so "ab" in "XAB" gives 2 and
            ' counts as a hit.
            If InStr(UCase(dr("Bezeichnung")), UCase(txtSuchbegriff.Text)) > 0 Or InStr(UCase(dr("ErweiterteSuche")), UCase(txtSuchbegriff.Text)) > 0 Then
                Dim r As DataRow = dt.NewRow
                r(0) = dr("ID")
                r(2) = dr("Bezeichnung")
                dt.Rows.Add(r)
            End If
        Next

        ' Hits whose ID has no node in SuchTree keep an empty Typ.
        For Each drX As DataRow In dt.Rows

            Dim Node As New Node
            Node = u.FindNode(SuchTree.Nodes, CInt(drX(0)), "")
            If Not (Node Is Nothing) Then drX(1) = New _DataClass.DataClass().Get_SelectionTypeText(u.TreeView_GetRootNode(SuchTree, Node))
        Next


        C1Suchresultat.DataSource = Nothing
        C1Suchresultat.DataSource = dt
        C1Suchresultat.DataMember = dt.TableName


        ' Width 0 hides the Key column, yet the menu actions still read the ID through
        ' Columns(0).Value.
        C1Suchresultat.Splits(0).DisplayColumns(0).Width = 0
        C1Suchresultat.Splits(0).DisplayColumns(1).Width = 100
        C1Suchresultat.Splits(0).DisplayColumns(2).Width = 200
        txtSuchbegriff.SelectAll()
    End Sub

    Private Sub txtSuchbegriff_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSuchbegriff.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnSuche_Click(sender, e)
        End If
    End Sub

    Private Sub AnzeigenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnzeigenToolStripMenuItem.Click
        SuchTree.SelectedNode = u.FindNode(SuchTree.Nodes, CInt(C1Suchresultat.Columns(0).Value), "")
    End Sub

    Private Sub C1Suchresultat_DoubleClick(sender As Object, e As EventArgs) Handles C1Suchresultat.DoubleClick
        ' Any exception from the lookup is swallowed, for example when no row is under the cursor.
        Try
            AnzeigenToolStripMenuItem_Click(sender, e)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub C1Suchresultat_MouseDown(sender As Object, e As MouseEventArgs) Handles C1Suchresultat.MouseDown
        ' Moving the bookmark to the clicked row makes the context-menu actions use that row
        ' rather than the earlier selection.
        C1Suchresultat.Bookmark = C1Suchresultat.RowContaining(e.Y)
    End Sub

    Private Sub AnzeigenInNeuemFensterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnzeigenInNeuemFensterToolStripMenuItem.Click
        Dim f As New frmUebersichtRE(CInt(C1Suchresultat.Columns(0).Value))
        f.MdiParent = Me.MdiParent
        f.Show()
    End Sub

    Private Sub TSBtnQuit_Click(sender As Object, e As EventArgs) Handles TSBtnQuit.Click
        Me.Close()
    End Sub
End Class

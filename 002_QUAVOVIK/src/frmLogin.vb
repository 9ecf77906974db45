' Lets the user choose an employee by full name and returns that employee's number with the dialog
' result. Loading binds all employees over the global connection; login returns OK with the
' selected number, cancel returns -1.
Imports System.Windows.Forms

Public Class frmLogin
    Private m_mitarbeiternr As Integer

    Property Mitarbeiternr() As Integer
        Set(value As Integer)
            m_mitarbeiternr = value
        End Set
        Get
            Return m_mitarbeiternr
        End Get
    End Property

    Private tmp_madaten As New DataTable
    Private tmp_clsmitarbeiter As New DB.MyMitarbeiter
    Private conn As New DB.clsConnectionProvider
    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The global connection replaces the one created with the field, so the query runs on the
        ' shared connection.
        conn = Globals.conn
        tmp_clsmitarbeiter.cpMainConnectionProvider = conn
        conn.OpenConnection()
        tmp_madaten = tmp_clsmitarbeiter.SelectAllwithFullname()

        cbMitarbeiter.DataSource = tmp_madaten
        cbMitarbeiter.DisplayMember = "Fullname"
        cbMitarbeiter.ValueMember = "Mitarbeiternr"

        conn.CloseConnection(True)
    End Sub

    Private Sub btnAnmelden_Click(sender As Object, e As EventArgs) Handles btnAnmelden.Click
        Me.Mitarbeiternr = CInt(cbMitarbeiter.SelectedValue)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnAbbruch_Click(sender As Object, e As EventArgs) Handles btnAbbruch.Click
        ' -1 lets callers tell a cancel apart from a chosen employee number.
        Me.Mitarbeiternr = -1
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class

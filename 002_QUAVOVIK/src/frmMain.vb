' Main MDI window that starts the application and hosts its child forms. On load, Init_System
' reads the application record and the object and relation tables into Globals, then sets the
' current employee, either from the login dialog or from a lookup when login is switched off. Only
' if that succeeds does the form apply its security, clear the temp folder and open the first
' overview window; otherwise it closes. Every database read shares Globals.conn, opening it just
' before a select and closing it right after. The menu handlers open child forms, run Excel
' imports and reports, and arrange the open windows.
Imports QUAVOVIK.Utils

Public Class frmMain
    ''' <summary>
    ''' Set to True when the employee lookup finds no row, just before startup is aborted.
    ''' </summary>
    Dim ForceQuit As Boolean = False
    Dim txt As New MyMessage
    Dim sec As New MySecurity

    Private Sub TSBtnVertragsuebersicht_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A False result means the login was cancelled or no employee was found, so the window
        ' closes before any security or cleanup runs.
        If Not Init_System() Then
            Me.Close()
        Else
            Cursor = Cursors.WaitCursor
            ' Lets the wait cursor appear before the security setup runs.
            Application.DoEvents()

            Try
                sec.Set_Form_Security(Me)

            Catch
                ' If the security setup throws, these five menu items are disabled directly, so a
                ' failure leaves them unavailable rather than open.
                Me.PersonalExcelVerarbeitenToolStripMenuItem.Enabled = False
                Me.MassenMutationenToolStripMenuItem.Enabled = False
                Me.TemporäreBerechtigungenToolStripMenuItem.Enabled = False
                Me.SystemAdministrationToolStripMenuItem.Enabled = False
                Me.ObjektListerToolStripMenuItem.Enabled = False
            End Try

            ' Runs after Init_System, which creates the temp directory in both of its success
            ' paths, so GetFiles gets a folder that exists.
            Delete_Temp_Files()

            Cursor = Cursors.Default
            Dim frm As New frmUebersichtRE
            frm.MdiParent = Me
            frm.Show()
        End If
    End Sub

    Private Sub Delete_Temp_Files()
        For Each datei In IO.Directory.GetFiles(Globals.clsapplication.sTmp_filepath.Value)
            ' Each delete has its own Try, so a locked file is skipped and the remaining files are
            ' still removed.
            Try
                System.IO.File.Delete(datei)
            Catch
            End Try
        Next datei
    End Sub

    Private Function Init_System() As Boolean
        Dim connM As New DB.DB_Connection
        connM = Nothing

        'Now we can read the Applicationdefinitions

        'Load all Objects
        Globals.clsapplication.iApplikationsnr = 1
        ' The application record with number 1 must be loaded first, because later steps read
        ' bShowlogin and sTmp_filepath from it.
        Globals.clsapplication.cpMainConnectionProvider = Globals.conn
        Globals.conn.OpenConnection()
        Globals.clsapplication.SelectOne()
        Globals.conn.CloseConnection(True)

        Dim MyObjekt As New DB.clsObjekt
        Dim MyObjektBeziehung As New DB.clsObjektBeziehung
        MyObjekt.cpMainConnectionProvider = Globals.conn
        MyObjektBeziehung.cpMainConnectionProvider = Globals.conn
        ' The object and relation tables stay in Globals for the session; the data objects are
        ' disposed once their results are taken.
        Globals.Objekt = MyObjekt.SelectAll()
        Globals.Objekt_Beziehung = MyObjektBeziehung.SelectAll
        MyObjekt.Dispose()
        MyObjektBeziehung.Dispose()
        'Me logon to the application
        'for support we dont login
        If Globals.clsapplication.bShowlogin.Value Then

            ' With login enabled, the user picks an identity in the dialog; cancelling returns
            ' False here, and the load handler then closes the form.
            If Not login() Then
                'No login available
                Return False
            End If
            Me.WindowState = FormWindowState.Maximized

            'One final step
            If Not System.IO.Directory.Exists(Globals.clsapplication.sTmp_filepath.Value) Then
                System.IO.Directory.CreateDirectory(Globals.clsapplication.sTmp_filepath.Value)
            End If
            Dim Splash As New frmSplash
            Splash.MdiParent = Me
            Splash.Show()
            Application.DoEvents()
            Return True
        Else
            ' In this branch the identity comes from a lookup rather than a dialog, so the
            ' re-login menu item is hidden.
            Me.NeuAnmeldenToolStripMenuItem.Visible = False
            Dim Splash As New frmSplash
            Splash.MdiParent = Me
            Splash.Show()
            Application.DoEvents()
            Dim Mitarbeiter As New DB.MyMitarbeiter
            Dim Tabelle As New DataTable
            Mitarbeiter.cpMainConnectionProvider = Globals.conn
            Globals.conn.OpenConnection()
            Tabelle = Mitarbeiter.SelectWithTGNummer
            Globals.conn.CloseConnection(True)
            Application.DoEvents()
            ' No matching employee: message 2 is shown and startup ends with False.
            If Tabelle.Rows.Count < 1 Then
                txt.show_standardmessage(2, MsgBoxStyle.Exclamation)
                Me.ForceQuit = True
                Return False
            End If
            ' If the lookup returns several rows, only the first row's Mitarbeiternr is used.
            Globals.clsmitarbeiter.iMitarbeiternr =
                CInt(Tabelle.Rows(0).Item("Mitarbeiternr"))
            Globals.clsmitarbeiter.cpMainConnectionProvider = Globals.conn
            Globals.conn.OpenConnection()
            Globals.clsmitarbeiter.SelectOne()
            Globals.conn.CloseConnection(True)
            Mitarbeiter.Dispose()
            Tabelle.Dispose()
            Me.WindowState = FormWindowState.Maximized

            'One final step
            If Not System.IO.Directory.Exists(Globals.clsapplication.sTmp_filepath.Value) Then
                System.IO.Directory.CreateDirectory(Globals.clsapplication.sTmp_filepath.Value)
            End If
            Return True
        End If

    End Function
    ''' <summary>
    ''' Shows the login dialog modally; on OK it loads the chosen employee into
    ''' Globals.clsmitarbeiter. Any other result returns False and leaves the current employee as it
    ''' was.
    ''' </summary>
    Private Function login() As Boolean
        Dim FrmLogin As New frmLogin

        FrmLogin.ShowDialog()

        If FrmLogin.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Globals.clsmitarbeiter.iMitarbeiternr = FrmLogin.Mitarbeiternr
            Globals.clsmitarbeiter.cpMainConnectionProvider = Globals.conn
            Globals.conn.OpenConnection()
            Globals.clsmitarbeiter.SelectOne()
            Globals.conn.CloseConnection(True)
        Else
            Return False
        End If
        Return True
    End Function

    Private Sub NeuAnmeldenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NeuAnmeldenToolStripMenuItem.Click
        ' The result is not checked, so on cancel the previous employee stays and security is
        ' applied again for that employee.
        login()
        sec.Set_Form_Security(Me)
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub TSBtnQuit_Click(sender As Object, e As EventArgs) Handles TSBtnQuit.Click
        ' The toolbar button reuses the menu handler, so both ways of quitting behave the same.
        BeendenToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ThemenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ÜbersichtToolStripMenuItem.Click
        Dim frm As New frmUebersichtRE
        frm.MdiParent = Me
        frm.Show()
    End Sub

    Private Sub SystemAdministrationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SystemAdministrationToolStripMenuItem.Click
        Dim fsysad As New frmSysadminMenu
        fsysad.MdiParent = Me
        fsysad.Show()
    End Sub

    Private Sub ObjektListerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ObjektListerToolStripMenuItem.Click
        ' Prompts for a password and compares it with a fixed value; any other input, including
        ' cancelling, leaves the handler.
        If InputBox("Passwort:") <> "341211" Then
            Exit Sub
        End If
        Dim frmselect As New frmFormSelector
        ' The list holds the main form's name followed by each MDI child's name, and the selection
        ' is later matched back by name.
        frmselect.ListForms.Items.Clear()
        frmselect.ListForms.Items.Add(Me.Name)
        For Each frm In Me.MdiChildren
            frmselect.ListForms.Items.Add(frm.Name)
        Next
        frmselect.ShowDialog()
        If frmselect.DialogResult <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' The main form is checked first; if the name matches a child instead, every child with
        ' that name is listed and printed.
        If frmselect.ListForms.SelectedItem = Me.Name Then
            sec.List_Form_Controls(Me)
            sec.Print_Screen(Me)
            Exit Sub
        End If
        For Each frm In Me.MdiChildren
            If frm.Name = frmselect.ListForms.SelectedItem Then
                sec.List_Form_Controls(frm)
                sec.Print_Screen(frm)
            End If
        Next

    End Sub

    Private Sub TSBtnMonitoring_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub ÜberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ÜberToolStripMenuItem.Click
        Dim Frm As New frmAbout

        Frm.ShowDialog()


    End Sub

    Private Sub PersonalExcelVerarbeitenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PersonalExcelVerarbeitenToolStripMenuItem.Click
        Dim Excel As New clsExcelImport

        ' Update_Data runs only when the import reports success; otherwise nothing happens.
        If Excel.Import_Excel Then
            Excel.Update_Data()
        Else

        End If
    End Sub

    Private Sub AuswertungenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AuswertungenToolStripMenuItem.Click

        ' The reporting component gets the connection string, the current employee number and the
        ' temp path, then shows its report selection with this form as owner.
        Dim m_frreport As New _FRReporting._FRReporting

        m_frreport.ConnectionString = Globals.sConnectionString
        m_frreport.Mitarbeiternr = Globals.clsmitarbeiter.iMitarbeiternr.Value
        m_frreport.TempFilePath = Globals.clsapplication.sTmp_filepath.Value


        m_frreport.ReportSelect(Me)
    End Sub

    Private Sub KaskadierenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KaskadierenToolStripMenuItem.Click
        ' These layout handlers rearrange whatever MDI children are open.
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub VertikalTeilenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VertikalTeilenToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub HorizontalTeilenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HorizontalTeilenToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub TemporäreBerechtigungenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TemporäreBerechtigungenToolStripMenuItem.Click
        Dim frm As New frmTempBerechtigung
        frm.MdiParent = Me
        frm.Show()
    End Sub

    Private Sub MassenMutationenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MassenMutationenToolStripMenuItem.Click
        Dim Excel As New clsExcelImport

        If Excel.Import_Excel Then
            ' Same import gate as the personnel import, but followed by the mass update.
            Excel.Update_MassenData()
        Else

        End If
    End Sub

    ''' <summary>
    ''' Each click opens a new overview window instead of reusing an open one.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem3.Click
        Dim frm As New frmUebersichtRE
        frm.MdiParent = Me
        frm.Show()

    End Sub
End Class

Imports System.Data.SqlClient

Namespace Utils
    ''' <summary>
    ''' Rights of the Mitarbeiter on the registered security objects (table SecurityObject). A row
    ''' in SecurityRestriction takes an object from one Mitarbeiter: its control or menu item is
    ''' disabled, and an object of the form "DataObject" (its SecurityObject the type, e.g.
    ''' "Plattform") makes that type read-only. Without rows everything may be used.
    ''' </summary>
    Public Class MySecurity

        Protected Overridable ReadOnly Property Mitarbeiternr As Integer
            Get
                Return Globals.Mitarbeiternr
            End Get
        End Property

        Protected Overridable ReadOnly Property Connection As _DataClass.DB.clsConnectionProvider
            Get
                Return Globals.conn
            End Get
        End Property

        ''' <summary>
        ''' The registered objects of the form, each with "gesperrt" for this Mitarbeiter.
        ''' </summary>
        Private Function Get_SecurityObjects(ByVal Formname As String) As DataTable
            Dim cmd As New SqlCommand("dbo.[my_security_get_objects]", Connection.scoDBConnection)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@form", Formname)
            cmd.Parameters.AddWithValue("@iMitarbeiternr", Mitarbeiternr)
            Dim dt As New DataTable
            Connection.OpenConnection()
            Try
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            Finally
                Connection.CloseConnection(True)
                cmd.Dispose()
            End Try
            Return dt
        End Function

        ''' <summary>
        ''' Enables each registered control or ToolStrip item of the form unless it is taken from
        ''' the Mitarbeiter.
        ''' </summary>
        Public Sub Set_Form_Security(ByVal frm As Form)
            For Each row As DataRow In Get_SecurityObjects(frm.Name).Rows
                For Each ctl As Control In frm.Controls.Find(row("SecurityObject").ToString, True)
                    If row("SecurityObjectItem").ToString = "" Then
                        ctl.Enabled = Not row("gesperrt")
                    ElseIf TypeOf ctl Is ToolStrip Then
                        Set_Item(CType(ctl, ToolStrip).Items, row("SecurityObjectItem").ToString, Not row("gesperrt"))
                    End If
                Next
            Next
        End Sub

        ''' <summary>
        ''' Registers each named control of the form, and each item of its tool and menu strips, as
        ''' a security object once, under this Mitarbeiter.
        ''' </summary>
        Public Sub List_Form_Controls(ByVal frm As Form)
            Globals.conn.sConnectionString = Connection.sConnectionString
            Globals.Mitarbeiternr = Mitarbeiternr
            Dim liste As New ControlsCollection(frm)
            For Each ctl As Control In liste.Controls
                If ctl.Name = "" Then Continue For
                Dim obj As New MyFormControls(ctl, frm.Name, LCase(ctl.GetType.Name), ctl.Name, "")
                obj.Write_Object_to_DB()
                If TypeOf ctl Is ToolStrip Then List_Items(frm, ctl.Name, CType(ctl, ToolStrip).Items, 1)
            Next
        End Sub

        Private Sub List_Items(ByVal frm As Form, ByVal Stripname As String, ByVal items As ToolStripItemCollection, ByVal level As Integer)
            For Each item As ToolStripItem In items
                If item.Name = "" Then Continue For
                Dim obj As New MyFormControls(item, frm.Name, LCase(item.GetType.Name), Stripname, item.Name, level)
                obj.Write_Object_to_DB()
                If TypeOf item Is ToolStripDropDownItem Then List_Items(frm, Stripname, CType(item, ToolStripDropDownItem).DropDownItems, level + 1)
            Next
        End Sub

        ''' <summary>
        ''' An image of the form, written as PNG to the temp folder and printed where a printer is
        ''' installed. Returns the file.
        ''' </summary>
        Public Function Print_Screen(ByVal frm As Form) As String
            Dim bild As New Bitmap(frm.Width, frm.Height)
            ' The form's pixels as the screen shows them (an MDI child stands in its parent's area);
            ' what lies beyond the screen stays blank.
            Dim ecke As Point = If(frm.Parent Is Nothing, frm.Location, frm.Parent.PointToScreen(frm.Location))
            Dim sichtbar As Rectangle = Rectangle.Intersect(New Rectangle(ecke, bild.Size), SystemInformation.VirtualScreen)
            If Not sichtbar.IsEmpty Then
                Using g As Graphics = Graphics.FromImage(bild)
                    g.CopyFromScreen(sichtbar.Location, sichtbar.Location - New Size(ecke), sichtbar.Size)
                End Using
            End If
            Dim datei As String = IO.Path.Combine(IO.Path.GetTempPath(), frm.Name & ".png")
            bild.Save(datei, Imaging.ImageFormat.Png)
            If Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
                Using doc As New Printing.PrintDocument
                    AddHandler doc.PrintPage, Sub(sender, e) e.Graphics.DrawImage(bild, e.MarginBounds.Location)
                    doc.Print()
                End Using
            End If
            bild.Dispose()
            Return datei
        End Function

        ''' <summary>
        ''' Enables or disables the item of this name among the items and their drop-downs.
        ''' </summary>
        Private Sub Set_Item(ByVal items As ToolStripItemCollection, ByVal Name As String, ByVal Enabled As Boolean)
            For Each item As ToolStripItem In items
                If item.Name = Name Then item.Enabled = Enabled
                If TypeOf item Is ToolStripDropDownItem Then Set_Item(CType(item, ToolStripDropDownItem).DropDownItems, Name, Enabled)
            Next
        End Sub

        Public Function Check_DataObjectReadonly(ByVal Objekttyp As String) As Boolean
            Return Get_SecurityObjects("DataObject").Select("gesperrt = true").Any(Function(r) r("SecurityObject").ToString = Objekttyp)
        End Function
    End Class
End Namespace

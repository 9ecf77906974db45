' Shows program messages in a custom dialog form. Texts are looked up by number from a cached
' message table, optional #1 and #2 placeholders are filled in, and ShowMyDialog sets the form's
' buttons and icon and maps its result to a MsgBoxResult. The public show methods all go through
' Get_Meldungstext and then ShowMyDialog.
Namespace Utils
Public Class MyMessage

    ''' <summary>
    ''' Cache of the message table, filled on the first lookup and shared by all later calls on this
    ''' instance; dispose releases it.
    ''' </summary>
    Private meldungstexte As New System.Data.DataView

    Sub dispose()
        meldungstexte.Dispose()
    End Sub

    '''' <summary>
    '''' Gibt in Abhängigkeit von der Sprache den Text aus
    '''' </summary>
    '''' <param name="i">ID des Textes</param>
    '''' <returns>Text</returns>
    Public Function Get_Meldungstext(i As Integer) As String
        Dim c As New DB.clsMeldungstexte
        c.cpMainConnectionProvider = conn
        ' Reloads only while the view has no rows, so the database is queried once per instance
        ' unless the table comes back empty.
        If meldungstexte.Count = 0 Then meldungstexte.Table = c.SelectAll
        meldungstexte.Sort = "meldungstextnr"
        ' Find searches the sorted key column and returns -1 when no row has number i; indexing
        ' with -1 then throws, and the Catch turns that into an empty text.
        Dim gefunden As Integer = meldungstexte.Find(i)
        Try
            ' Column index 2 of the matching row is taken as the message text.
            Get_Meldungstext = meldungstexte(gefunden)(2)
        Catch
            Get_Meldungstext = ""
        End Try
        c.Dispose()
    End Function

    Public Function show_standardmessage(i As Integer, typ As MsgBoxStyle) As Integer
        Dim erg As MsgBoxResult = ShowMyDialog(Get_Meldungstext(i), typ, MsgBoxStyle.OkOnly)
        Return erg
    End Function

    Public Function Show_MessageYesNo(i As Integer) As MsgBoxResult
        Show_MessageYesNo = ShowMyDialog(Get_Meldungstext(i), MsgBoxStyle.Question, MsgBoxStyle.YesNo)
    End Function

    Public Function show_standardmessage_ReplaceText(i As Integer, typ As MsgBoxStyle, Text1 As String, Text2 As String) As Integer
        Dim Msgtext As String
        Msgtext = Get_Meldungstext(i)
        ' Placeholders are replaced in order, so "#1 in #2" with "a" and "b" becomes "a in b"; a
        ' #2 inside Text1 would itself be replaced in the second step.
        Msgtext = Msgtext.Replace("#1", Text1)
        Msgtext = Msgtext.Replace("#2", Text2)
        Return ShowMyDialog(Msgtext, typ, MsgBoxStyle.OkOnly)
    End Function

    Public Function show_MessageYesNo_ReplaceText(i As Integer, Text1 As String, Text2 As String) As MsgBoxResult
        Dim Msgtext As String
        Msgtext = Get_Meldungstext(i)
        Msgtext = Msgtext.Replace("#1", Text1)
        Msgtext = Msgtext.Replace("#2", Text2)
        Return ShowMyDialog(Msgtext, MsgBoxStyle.Question, MsgBoxStyle.YesNo)
    End Function

    Public Function ReplaceTextinMSG(OrgText As String, Text1 As String, Text2 As String) As String
        OrgText = OrgText.Replace("#1", Text1)
        OrgText = OrgText.Replace("#2", Text2)
        Return OrgText
    End Function

    Public Function Show_MessageYesNoCancel(i As Integer) As MsgBoxResult
        Return ShowMyDialog(Get_Meldungstext(i), MsgBoxStyle.Question, MsgBoxStyle.YesNoCancel)
    End Function

    Public Function ShowMyDialog(msgtext As String, ImageStyle As MsgBoxStyle, Buttons As MsgBoxStyle) As MsgBoxResult
        Dim frmmymessage As New frmMsgBox
        'Buttons
        frmmymessage.btnno.Visible = False
        frmmymessage.btnAbbruch.Visible = False
        frmmymessage.btnYes.Visible = False
        frmmymessage.btnOK.Visible = False

        Select Case Buttons
            Case MsgBoxStyle.OkCancel
                frmmymessage.btnYes.Visible = True
                frmmymessage.btnAbbruch.Visible = True
            Case MsgBoxStyle.YesNo
                frmmymessage.btnYes.Visible = True
                frmmymessage.btnno.Visible = True
            Case MsgBoxStyle.YesNoCancel
                frmmymessage.btnYes.Visible = True
                frmmymessage.btnno.Visible = True
                frmmymessage.btnAbbruch.Visible = True
            Case MsgBoxStyle.OkOnly
                frmmymessage.btnOK.Visible = True
        End Select

        'Image
        frmmymessage.imgCritical.Visible = False
        frmmymessage.imgExclamation.Visible = False
        frmmymessage.imgInformation.Visible = False
        frmmymessage.imgQuestion.Visible = False

        Select Case ImageStyle
            Case MsgBoxStyle.Critical
                frmmymessage.imgCritical.Visible = True
            Case MsgBoxStyle.Exclamation
                frmmymessage.imgExclamation.Visible = True
            Case MsgBoxStyle.Information
                frmmymessage.imgInformation.Visible = True
            Case MsgBoxStyle.Question
                frmmymessage.imgQuestion.Visible = True
        End Select

        'Messagetext
        frmmymessage.txtmsg.Text = msgtext
        'show message
        frmmymessage.ShowDialog()
        'Rückgabewert
        Select Case frmmymessage.DialogResult
            ' Abort and Cancel both map to Cancel; any other result, such as OK, matches no case,
            ' so the function returns MsgBoxResult's default value 0.
            Case Windows.Forms.DialogResult.Abort, Windows.Forms.DialogResult.Cancel
                ShowMyDialog = MsgBoxResult.Cancel

            Case Windows.Forms.DialogResult.No
                ShowMyDialog = MsgBoxResult.No
            Case Windows.Forms.DialogResult.Yes
                ShowMyDialog = MsgBoxResult.Yes
        End Select
    End Function
End Class
End Namespace

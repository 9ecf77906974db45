Imports System.Collections.ObjectModel
''' <summary>
''' Each Fire method raises its event synchronously on the caller's thread, and handlers run in
''' subscription order. An exception thrown by a handler reaches the caller and skips later
''' handlers. Raising an event with no subscribers does nothing.
''' </summary>
Public Class Generic_Event_Handler
    ''' <summary>
    ''' Each event declared with a parameter list gets its own implicitly declared delegate type.
    ''' RaiseEvent works only inside this class, so outside code can trigger these events only
    ''' through the matching Fire_ methods below. Subscribers attach with AddHandler, or with
    ''' WithEvents and Handles.
    ''' </summary>
    Event Berechtigungen_TreeStruktur_Droped()
    Event MainObject_Saved(ByVal Keyvalue As Integer, ByVal parentid As Integer)
    Event Struktur_Changed(ByVal keyvalue As Integer, ByVal treehandle As Integer)
    Event MainObject_Deleted(ByVal keyvalue As Integer, ByVal keyvalueparent As Integer)
    ''' <summary>
    ''' parentform is typed Object here and in the other events that carry it, so a handler must
    ''' cast it before use and receives whatever the caller passed, Nothing included.
    ''' </summary>
    Event MainObject_Created(ByVal Keyvalue As Integer, Byval Parentid as integer , ByVal parentform As Object)
    Event Export_Vorbereiten_Clicked(ByVal Type As String, ByVal Bezeichnung As String, ByVal Keyvalue As String)
    Event Object_Saved(ByVal Keyvalue As Integer, ByVal Parentid As Integer, ByVal parentform As Object)
    Event Object_Deleted(ByVal keyvalue As Integer, ByVal keyvalueparent As Integer, ByVal parentform As Object)
    ''' <summary>
    ''' Object_Delete and Object_Deleted are separate events with separate subscriber lists, so
    ''' firing one never raises the other.
    ''' </summary>
    Event Object_Delete(ByVal Keyvalue As Integer, ByVal Parentid As Integer, ByVal parentform As Object)
    Event Icon_Changed(ByVal keyvalue As Integer, ByVal Iconid As Integer)
    Event Node_Moved(ByVal onode As Object, ByVal dnode As Object, ByVal treehandle As Object)
    Event Node_Droped()
    Event Refresh_Selectednodes()
    Event Update_TreeSearch(ByVal parentform As Object)
    Event Select_to_MoveCopy(ByVal move As Boolean, ByVal grid As Object, ByVal sourcekey As Integer)
    ''' <summary>
    ''' A Visual Basic Collection, indexed from 1 and optionally keyed by string, created once per
    ''' instance and open to any code holding the instance.
    ''' </summary>
    Public Datacollection As New Collection

    ''' <summary>
    ''' Each Fire_ function declares no return type and has no Return statement, so it returns
    ''' Object and every call yields Nothing.
    ''' </summary>
    Public Function Fire_Berechtigungen_TreeStruktur_Droped()
        RaiseEvent Berechtigungen_TreeStruktur_Droped()
    End Function

    Public Function Fire_MainObject_Saved(ByVal Keyvalue As Integer, ByVal Parentid As Integer)
        RaiseEvent MainObject_Saved(Keyvalue, Parentid)
    End Function

    ''' <summary>
    ''' Subscribers receive -1 when the caller gives no key.
    ''' </summary>
    Public Function Fire_Struktur_Changed(Optional ByVal keyvalue As Integer = -1, Optional ByVal treehandle As Integer = 0)
        ' A call with no arguments raises Struktur_Changed(-1, 0), and passing only a key such as
        ' 5 gives (5, 0).
        RaiseEvent Struktur_Changed(keyvalue, treehandle)
    End Function

    ''' <summary>
    ''' The name lacks the underscore used in the event name, so callers must write
    ''' Fire_MainObjectDeleted.
    ''' </summary>
    Public Function Fire_MainObjectDeleted(ByVal Keyvalue As Integer, ByVal keyvalueparent As Integer)
        RaiseEvent MainObject_Deleted(Keyvalue, keyvalueparent)
    End Function

    Public Function Fire_MainObject_Created(ByVal Keyvalue As Integer,ByVal Parentid as integer, ByVal parentform As Object)
        RaiseEvent MainObject_Created(Keyvalue,Parentid, parentform)
    End Function

    ''' <summary>
    ''' The key is passed on as a String here, unlike the Integer keys of the other events.
    ''' </summary>
    Public Function Fire_Export_Vorbereiten_Clicked(ByVal Type As String, ByVal Bezeichnung As String, ByVal keyvalue As String)
        RaiseEvent Export_Vorbereiten_Clicked(Type, Bezeichnung, keyvalue)
    End Function

    Public Function Fire_Object_Saved(ByVal Keyvalue As Integer, ByVal Parentid As Integer, ByVal parentform As Object)
        RaiseEvent Object_Saved(Keyvalue, Parentid, parentform)
    End Function

    Public Function Fire_Object_Deleted(ByVal keyvalue As Integer, ByVal keyvalueparent As Integer, ByVal parentform As Object)
        RaiseEvent Object_Deleted(keyvalue, keyvalueparent, parentform)
    End Function

    Public Function Fire_Object_Delete(ByVal Keyvalue As Integer, ByVal Parentid As Integer, ByVal parentform As Object)
        RaiseEvent Object_Delete(Keyvalue, Parentid, parentform)
    End Function

    Public Function Fire_Icon_Changed(ByVal keyvalue As Integer, ByVal Iconid As Integer)
        RaiseEvent Icon_Changed(keyvalue, Iconid)
    End Function

    Public Function Fire_Node_Moved(ByVal onode As Object, ByVal dnode As Object, ByVal treehandle As Object)
        ' Both nodes and the tree handle pass through as Object without any check, so handlers
        ' must cast them to the types the raising code supplies.
        RaiseEvent Node_Moved(onode, dnode, treehandle)
    End Function

    Public Function Fire_Node_Droped()
        RaiseEvent Node_Droped()
    End Function

    Public Function Fire_Refresh_SelectedNodes()
        RaiseEvent Refresh_Selectednodes()
    End Function

    Public Function Fire_Update_Treesearch(ByVal parentform As Object)
        RaiseEvent Update_TreeSearch(parentform)
    End Function

    Public Function Fire_Select_to_MoveCopy(ByVal move As Boolean, ByVal grid As Object, ByVal sourcekey As Integer)
        ' One event covers both cases, and handlers tell them apart only by the move flag, while
        ' grid and sourcekey pass through unchanged.
        RaiseEvent Select_to_MoveCopy(move, grid, sourcekey)
    End Function

End Class

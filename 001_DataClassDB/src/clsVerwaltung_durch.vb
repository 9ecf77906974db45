Imports System
Imports System.Data.SqlTypes

Partial Public Class clsVerwaltung_durch
	Inherits clsDBInteractionBase
	
	''' <summary>
	''' Every field is a System.Data.SqlTypes structure, so a new instance starts with all columns
	''' as SQL Null, the row number included, until something assigns them.
	''' </summary>
	Private m_bAktiv As SqlBoolean
	Private m_daErstellt_am As SqlDateTime
	Private m_daMutiert_am As SqlDateTime
	Private m_iMutierer As SqlInt32
	Private m_iSequenz As SqlInt32
	Private m_iParentID As SqlInt32
	Private m_iVerwaltung_durchNr As SqlInt32
	Private m_sBeschreibung As SqlString
	Private m_sBezeichnung As SqlString
	
	
	''' <summary>
	''' This row number is the only column here that refuses Null when assigned. It still reads as
	''' Null if it was never set.
	''' </summary>
	Public Property iVerwaltung_durchNr As SqlInt32
		Get
			Return m_iVerwaltung_durchNr
		End Get
		Set (ByVal value As SqlInt32)
			' The check runs before the store, so a rejected Null leaves the earlier number in
			' place. ParamName on the exception carries the property name.
			If (value.IsNull) Then
				Throw New ArgumentOutOfRangeException("iVerwaltung_durchNr", "iVerwaltung_durchNr can't be NULL")
			End If
			m_iVerwaltung_durchNr = value
		End Set
	End Property
	
	''' <summary>
	''' Accepts Null, unlike the row number above.
	''' </summary>
	Public Property iParentID As SqlInt32
		Get
			Return m_iParentID
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iParentID = Value
		End Set
	End Property
	
	Public Property sBezeichnung As SqlString
		Get
			Return m_sBezeichnung
		End Get
		Set (ByVal Value As  SqlString)
			m_sBezeichnung = Value
		End Set
	End Property
	
	Public Property sBeschreibung As SqlString
		Get
			Return m_sBeschreibung
		End Get
		Set (ByVal Value As  SqlString)
			m_sBeschreibung = Value
		End Set
	End Property
	
	''' <summary>
	''' SqlInt32 arithmetic is checked. Adding 1 to a sequence of 2147483647 throws
	''' OverflowException instead of wrapping to a negative value.
	''' </summary>
	Public Property iSequenz As SqlInt32
		Get
			Return m_iSequenz
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iSequenz = Value
		End Set
	End Property
	
	''' <summary>
	''' SqlBoolean has three states: True, False and Null. For Null, IsTrue and IsFalse are both
	''' False, and reading Value throws SqlNullValueException.
	''' </summary>
	Public Property bAktiv As SqlBoolean
		Get
			Return m_bAktiv
		End Get
		Set (ByVal Value As  SqlBoolean)
			m_bAktiv = Value
		End Set
	End Property
	
	''' <summary>
	''' SqlDateTime only holds 1753-01-01 to 9999-12-31 and rounds to 1/300 second, so 12:00:00.002
	''' is kept as 12:00:00.003. A DateTime outside that range throws during conversion, before this
	''' setter runs.
	''' </summary>
	Public Property daErstellt_am As SqlDateTime
		Get
			Return m_daErstellt_am
		End Get
		Set (ByVal Value As  SqlDateTime)
			m_daErstellt_am = Value
		End Set
	End Property
	
	''' <summary>
	''' Setting this does not touch daErstellt_am or iMutierer. Each of the three change fields is
	''' assigned on its own.
	''' </summary>
	Public Property daMutiert_am As SqlDateTime
		Get
			Return m_daMutiert_am
		End Get
		Set (ByVal Value As  SqlDateTime)
			m_daMutiert_am = Value
		End Set
	End Property
	
	Public Property iMutierer As SqlInt32
		Get
			Return m_iMutierer
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iMutierer = Value
		End Set
	End Property
	
End Class


''' <summary>
''' Repräsentiert eine Zeile in der Datenbanktabelle 'Verwaltung_durch_Berechtigung'.
''' </summary>
Partial Public Class clsVerwaltung_Durch_Berechtigung
	Inherits clsDBInteractionBase
	
	''' <summary>
	''' A row here links one iVerwaltung_DurchNr to one iBerechtigungNr. Nothing in this class stops
	''' two instances from holding the same pair.
	''' </summary>
	Private m_bAktiv As SqlBoolean
	Private m_daErstellt_am As SqlDateTime
	Private m_daMutiert_am As SqlDateTime
	Private m_iBeziehungstypnr As SqlInt32
	Private m_iMutierer As SqlInt32
	Private m_iVerwaltung_DurchNr As SqlInt32
	Private m_iVerwaltung_Durch_BerechtigungNr As SqlInt32
	Private m_iBerechtigungNr As SqlInt32
	Private m_iSequenz As SqlInt32
	Private m_sBeschreibung As SqlString
	
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_Durch_BerechtigungNr'.
	''' </summary>
	Public Property iVerwaltung_Durch_BerechtigungNr As SqlInt32
		Get
			Return m_iVerwaltung_Durch_BerechtigungNr
		End Get
		Set (ByVal value As SqlInt32)
			' Only the row's own number is guarded. Both linked numbers and iBeziehungstypnr
			' accept Null, so a half-filled link can be built.
			If (value.IsNull) Then
				Throw New ArgumentOutOfRangeException("iVerwaltung_Durch_BerechtigungNr", "iVerwaltung_Durch_BerechtigungNr can't be NULL")
			End If
			m_iVerwaltung_Durch_BerechtigungNr = value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_DurchNr'.
	''' </summary>
	Public Property iVerwaltung_DurchNr As SqlInt32
		Get
			Return m_iVerwaltung_DurchNr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iVerwaltung_DurchNr = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iBerechtigungNr'.
	''' </summary>
	Public Property iBerechtigungNr As SqlInt32
		Get
			Return m_iBerechtigungNr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iBerechtigungNr = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'sBeschreibung'.
	''' </summary>
	Public Property sBeschreibung As SqlString
		Get
			Return m_sBeschreibung
		End Get
		Set (ByVal Value As  SqlString)
			m_sBeschreibung = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iSequenz'.
	''' </summary>
	Public Property iSequenz As SqlInt32
		Get
			Return m_iSequenz
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iSequenz = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'bAktiv'.
	''' </summary>
	Public Property bAktiv As SqlBoolean
		Get
			Return m_bAktiv
		End Get
		Set (ByVal Value As  SqlBoolean)
			m_bAktiv = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'daErstellt_am'.
	''' </summary>
	Public Property daErstellt_am As SqlDateTime
		Get
			Return m_daErstellt_am
		End Get
		Set (ByVal Value As  SqlDateTime)
			m_daErstellt_am = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'daMutiert_am'.
	''' </summary>
	Public Property daMutiert_am As SqlDateTime
		Get
			Return m_daMutiert_am
		End Get
		Set (ByVal Value As  SqlDateTime)
			m_daMutiert_am = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iMutierer'.
	''' </summary>
	Public Property iMutierer As SqlInt32
		Get
			Return m_iMutierer
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iMutierer = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iBeziehungstypnr'.
	''' </summary>
	Public Property iBeziehungstypnr As SqlInt32
		Get
			Return m_iBeziehungstypnr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iBeziehungstypnr = Value
		End Set
	End Property
	
End Class


''' <summary>
''' Repräsentiert eine Zeile in der Datenbanktabelle 'Verwaltung_durch_Plattform'.
''' </summary>
Partial Public Class clsVerwaltung_Durch_Plattform
	Inherits clsDBInteractionBase
	
	''' <summary>
	''' A row here links one iVerwaltung_DurchNr to one iPlattformNr, with the same fields and Null
	''' rules as the permission link.
	''' </summary>
	Private m_bAktiv As SqlBoolean
	Private m_daErstellt_am As SqlDateTime
	Private m_daMutiert_am As SqlDateTime
	Private m_iBeziehungstypnr As SqlInt32
	Private m_iMutierer As SqlInt32
	Private m_iVerwaltung_DurchNr As SqlInt32
	Private m_iVerwaltung_Durch_PlattformNr As SqlInt32
	Private m_iPlattformNr As SqlInt32
	Private m_iSequenz As SqlInt32
	Private m_sBeschreibung As SqlString
	
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_Durch_PlattformNr'.
	''' </summary>
	Public Property iVerwaltung_Durch_PlattformNr As SqlInt32
		Get
			Return m_iVerwaltung_Durch_PlattformNr
		End Get
		Set (ByVal value As SqlInt32)
			' A rejected Null throws before the store, so the previous number stays. The linked
			' numbers are not checked.
			If (value.IsNull) Then
				Throw New ArgumentOutOfRangeException("iVerwaltung_Durch_PlattformNr", "iVerwaltung_Durch_PlattformNr can't be NULL")
			End If
			m_iVerwaltung_Durch_PlattformNr = value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_DurchNr'.
	''' </summary>
	Public Property iVerwaltung_DurchNr As SqlInt32
		Get
			Return m_iVerwaltung_DurchNr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iVerwaltung_DurchNr = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iPlattformNr'.
	''' </summary>
	Public Property iPlattformNr As SqlInt32
		Get
			Return m_iPlattformNr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iPlattformNr = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'sBeschreibung'.
	''' </summary>
	Public Property sBeschreibung As SqlString
		Get
			Return m_sBeschreibung
		End Get
		Set (ByVal Value As  SqlString)
			m_sBeschreibung = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iSequenz'.
	''' </summary>
	Public Property iSequenz As SqlInt32
		Get
			Return m_iSequenz
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iSequenz = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'bAktiv'.
	''' </summary>
	Public Property bAktiv As SqlBoolean
		Get
			Return m_bAktiv
		End Get
		Set (ByVal Value As  SqlBoolean)
			m_bAktiv = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'daErstellt_am'.
	''' </summary>
	Public Property daErstellt_am As SqlDateTime
		Get
			Return m_daErstellt_am
		End Get
		Set (ByVal Value As  SqlDateTime)
			m_daErstellt_am = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'daMutiert_am'.
	''' </summary>
	Public Property daMutiert_am As SqlDateTime
		Get
			Return m_daMutiert_am
		End Get
		Set (ByVal Value As  SqlDateTime)
			m_daMutiert_am = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iMutierer'.
	''' </summary>
	Public Property iMutierer As SqlInt32
		Get
			Return m_iMutierer
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iMutierer = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iBeziehungstypnr'.
	''' </summary>
	Public Property iBeziehungstypnr As SqlInt32
		Get
			Return m_iBeziehungstypnr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iBeziehungstypnr = Value
		End Set
	End Property
	
End Class


''' <summary>
''' Repräsentiert eine Zeile in der Datenbanktabelle 'Verwaltung_durch_Server'.
''' </summary>
Partial Public Class clsVerwaltung_Durch_Server
	Inherits clsDBInteractionBase
	
	''' <summary>
	''' A row here links one iVerwaltung_DurchNr to one iServerNr. Every field except the row number
	''' may stay Null.
	''' </summary>
	Private m_bAktiv As SqlBoolean
	Private m_daErstellt_am As SqlDateTime
	Private m_daMutiert_am As SqlDateTime
	Private m_iBeziehungstypnr As SqlInt32
	Private m_iMutierer As SqlInt32
	Private m_iVerwaltung_DurchNr As SqlInt32
	Private m_iVerwaltung_Durch_ServerNr As SqlInt32
	Private m_iServerNr As SqlInt32
	Private m_iSequenz As SqlInt32
	Private m_sBeschreibung As SqlString
	
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_Durch_ServerNr'.
	''' </summary>
	Public Property iVerwaltung_Durch_ServerNr As SqlInt32
		Get
			Return m_iVerwaltung_Durch_ServerNr
		End Get
		Set (ByVal value As SqlInt32)
			' This is the only guard in the class. iServerNr and iVerwaltung_DurchNr are stored as
			' given, Null included.
			If (value.IsNull) Then
				Throw New ArgumentOutOfRangeException("iVerwaltung_Durch_ServerNr", "iVerwaltung_Durch_ServerNr can't be NULL")
			End If
			m_iVerwaltung_Durch_ServerNr = value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_DurchNr'.
	''' </summary>
	Public Property iVerwaltung_DurchNr As SqlInt32
		Get
			Return m_iVerwaltung_DurchNr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iVerwaltung_DurchNr = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iServerNr'.
	''' </summary>
	Public Property iServerNr As SqlInt32
		Get
			Return m_iServerNr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iServerNr = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'sBeschreibung'.
	''' </summary>
	Public Property sBeschreibung As SqlString
		Get
			Return m_sBeschreibung
		End Get
		Set (ByVal Value As  SqlString)
			m_sBeschreibung = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iSequenz'.
	''' </summary>
	Public Property iSequenz As SqlInt32
		Get
			Return m_iSequenz
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iSequenz = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'bAktiv'.
	''' </summary>
	Public Property bAktiv As SqlBoolean
		Get
			Return m_bAktiv
		End Get
		Set (ByVal Value As  SqlBoolean)
			m_bAktiv = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'daErstellt_am'.
	''' </summary>
	Public Property daErstellt_am As SqlDateTime
		Get
			Return m_daErstellt_am
		End Get
		Set (ByVal Value As  SqlDateTime)
			m_daErstellt_am = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'daMutiert_am'.
	''' </summary>
	Public Property daMutiert_am As SqlDateTime
		Get
			Return m_daMutiert_am
		End Get
		Set (ByVal Value As  SqlDateTime)
			m_daMutiert_am = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iMutierer'.
	''' </summary>
	Public Property iMutierer As SqlInt32
		Get
			Return m_iMutierer
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iMutierer = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iBeziehungstypnr'.
	''' </summary>
	Public Property iBeziehungstypnr As SqlInt32
		Get
			Return m_iBeziehungstypnr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iBeziehungstypnr = Value
		End Set
	End Property
	
End Class

Imports System
Imports System.Data.SqlTypes

Partial Public Class clsVerwaltung_mit
	Inherits clsDBInteractionBase
	
	''' <summary>
	''' All fields are SqlTypes structures, so an instance that was never filled reports IsNull on
	''' every column, the row number included.
	''' </summary>
	Private m_bAktiv As SqlBoolean
	Private m_daErstellt_am As SqlDateTime
	Private m_daMutiert_am As SqlDateTime
	Private m_iMutierer As SqlInt32
	Private m_iSequenz As SqlInt32
	Private m_iParentID As SqlInt32
	Private m_iVerwaltung_mitNr As SqlInt32
	Private m_sBeschreibung As SqlString
	Private m_sBezeichnung As SqlString
	
	
	''' <summary>
	''' Assigning Null throws ArgumentOutOfRangeException. Never assigning leaves it Null anyway, so
	''' readers still need to test IsNull.
	''' </summary>
	Public Property iVerwaltung_mitNr As SqlInt32
		Get
			Return m_iVerwaltung_mitNr
		End Get
		Set (ByVal value As SqlInt32)
			' The exception fires before the field changes, so the object keeps its last valid
			' number.
			If (value.IsNull) Then
				Throw New ArgumentOutOfRangeException("iVerwaltung_mitNr", "iVerwaltung_mitNr can't be NULL")
			End If
			m_iVerwaltung_mitNr = value
		End Set
	End Property
	
	''' <summary>
	''' Accepts Null. No check ties this value to an existing iVerwaltung_mitNr, and nothing stops
	''' it from equalling this row's own number.
	''' </summary>
	Public Property iParentID As SqlInt32
		Get
			Return m_iParentID
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iParentID = Value
		End Set
	End Property
	
	''' <summary>
	''' SqlString compares by its locale and compare options, not ordinal string rules.
	''' Concatenating Null with text gives Null, not the text.
	''' </summary>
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
	''' SqlInt32 addition past 2147483647 throws OverflowException, so computing the next sequence
	''' from the largest one can fail.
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
	''' Converting a Null SqlBoolean to Boolean, or reading its Value, throws SqlNullValueException.
	''' Test IsTrue when Null should count as inactive.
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
	''' SqlDateTime accepts only 1753-01-01 to 9999-12-31 and rounds to 1/300 second. Setting
	''' DateTime.MinValue throws during conversion.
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
	''' Independent of daErstellt_am: no ordering between the two dates is enforced here.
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
''' Repräsentiert eine Zeile in der Datenbanktabelle 'Verwaltung_Mit_Berechtigung'.
''' </summary>
Partial Public Class clsVerwaltung_mit_Berechtigung
	Inherits clsDBInteractionBase
	
	''' <summary>
	''' A row here links one iVerwaltung_mitNr to one iBerechtigungNr. Duplicate pairs are not
	''' detected in this class.
	''' </summary>
	Private m_bAktiv As SqlBoolean
	Private m_daErstellt_am As SqlDateTime
	Private m_daMutiert_am As SqlDateTime
	Private m_iBeziehungstypnr As SqlInt32
	Private m_iMutierer As SqlInt32
	Private m_iVerwaltung_mitNr As SqlInt32
	Private m_iVerwaltung_mit_BerechtigungNr As SqlInt32
	Private m_iBerechtigungNr As SqlInt32
	Private m_iSequenz As SqlInt32
	Private m_sBeschreibung As SqlString
	
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_mit_BerechtigungNr'.
	''' </summary>
	Public Property iVerwaltung_mit_BerechtigungNr As SqlInt32
		Get
			Return m_iVerwaltung_mit_BerechtigungNr
		End Get
		Set (ByVal value As SqlInt32)
			' Only this row number rejects Null. iVerwaltung_mitNr, iBerechtigungNr and
			' iBeziehungstypnr all accept it.
			If (value.IsNull) Then
				Throw New ArgumentOutOfRangeException("iVerwaltung_mit_BerechtigungNr", "iVerwaltung_mit_BerechtigungNr can't be NULL")
			End If
			m_iVerwaltung_mit_BerechtigungNr = value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_mitNr'.
	''' </summary>
	Public Property iVerwaltung_mitNr As SqlInt32
		Get
			Return m_iVerwaltung_mitNr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iVerwaltung_mitNr = Value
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
''' Repräsentiert eine Zeile in der Datenbanktabelle 'Verwaltung_Mit_FunktionStelle'.
''' </summary>
Partial Public Class clsVerwaltung_Mit_FunktionStelle
	Inherits clsDBInteractionBase
	
	''' <summary>
	''' A row here links one iVerwaltung_MitNr to one iFunktionStelleNr, with the same columns and
	''' Null rules as the other link rows.
	''' </summary>
	Private m_bAktiv As SqlBoolean
	Private m_daErstellt_am As SqlDateTime
	Private m_daMutiert_am As SqlDateTime
	Private m_iBeziehungstypnr As SqlInt32
	Private m_iMutierer As SqlInt32
	Private m_iVerwaltung_MitNr As SqlInt32
	Private m_iVerwaltung_Mit_FunktionStelleNr As SqlInt32
	Private m_iFunktionStelleNr As SqlInt32
	Private m_iSequenz As SqlInt32
	Private m_sBeschreibung As SqlString
	
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_Mit_FunktionStelleNr'.
	''' </summary>
	Public Property iVerwaltung_Mit_FunktionStelleNr As SqlInt32
		Get
			Return m_iVerwaltung_Mit_FunktionStelleNr
		End Get
		Set (ByVal value As SqlInt32)
			' Checked before assignment, so a thrown Null leaves the earlier row number unchanged.
			If (value.IsNull) Then
				Throw New ArgumentOutOfRangeException("iVerwaltung_Mit_FunktionStelleNr", "iVerwaltung_Mit_FunktionStelleNr can't be NULL")
			End If
			m_iVerwaltung_Mit_FunktionStelleNr = value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_MitNr'.
	''' </summary>
	Public Property iVerwaltung_MitNr As SqlInt32
		Get
			Return m_iVerwaltung_MitNr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iVerwaltung_MitNr = Value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iFunktionStelleNr'.
	''' </summary>
	Public Property iFunktionStelleNr As SqlInt32
		Get
			Return m_iFunktionStelleNr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iFunktionStelleNr = Value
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
''' Repräsentiert eine Zeile in der Datenbanktabelle 'Verwaltung_Mit_Plattform'.
''' </summary>
Partial Public Class clsVerwaltung_Mit_Plattform
	Inherits clsDBInteractionBase
	
	''' <summary>
	''' A row here links one iVerwaltung_MitNr to one iPlattformNr. Every column except the row
	''' number may stay Null.
	''' </summary>
	Private m_bAktiv As SqlBoolean
	Private m_daErstellt_am As SqlDateTime
	Private m_daMutiert_am As SqlDateTime
	Private m_iBeziehungstypnr As SqlInt32
	Private m_iMutierer As SqlInt32
	Private m_iVerwaltung_MitNr As SqlInt32
	Private m_iVerwaltung_Mit_PlattformNr As SqlInt32
	Private m_iPlattformNr As SqlInt32
	Private m_iSequenz As SqlInt32
	Private m_sBeschreibung As SqlString
	
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_Mit_PlattformNr'.
	''' </summary>
	Public Property iVerwaltung_Mit_PlattformNr As SqlInt32
		Get
			Return m_iVerwaltung_Mit_PlattformNr
		End Get
		Set (ByVal value As SqlInt32)
			' The guard covers only this row number. The platform and parent numbers are stored
			' without checks.
			If (value.IsNull) Then
				Throw New ArgumentOutOfRangeException("iVerwaltung_Mit_PlattformNr", "iVerwaltung_Mit_PlattformNr can't be NULL")
			End If
			m_iVerwaltung_Mit_PlattformNr = value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_MitNr'.
	''' </summary>
	Public Property iVerwaltung_MitNr As SqlInt32
		Get
			Return m_iVerwaltung_MitNr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iVerwaltung_MitNr = Value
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
''' Repräsentiert eine Zeile in der Datenbanktabelle 'Verwaltung_Mit_Server'.
''' </summary>
Partial Public Class clsVerwaltung_Mit_Server
	Inherits clsDBInteractionBase
	
	''' <summary>
	''' A row here links one iVerwaltung_MitNr to one iServerNr, with the same field set as the
	''' platform link.
	''' </summary>
	Private m_bAktiv As SqlBoolean
	Private m_daErstellt_am As SqlDateTime
	Private m_daMutiert_am As SqlDateTime
	Private m_iBeziehungstypnr As SqlInt32
	Private m_iMutierer As SqlInt32
	Private m_iVerwaltung_MitNr As SqlInt32
	Private m_iVerwaltung_Mit_ServerNr As SqlInt32
	Private m_iServerNr As SqlInt32
	Private m_iSequenz As SqlInt32
	Private m_sBeschreibung As SqlString
	
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_Mit_ServerNr'.
	''' </summary>
	Public Property iVerwaltung_Mit_ServerNr As SqlInt32
		Get
			Return m_iVerwaltung_Mit_ServerNr
		End Get
		Set (ByVal value As SqlInt32)
			' Null throws before the store. Any other SqlInt32 value, zero and negatives included,
			' is accepted.
			If (value.IsNull) Then
				Throw New ArgumentOutOfRangeException("iVerwaltung_Mit_ServerNr", "iVerwaltung_Mit_ServerNr can't be NULL")
			End If
			m_iVerwaltung_Mit_ServerNr = value
		End Set
	End Property
	
	''' <summary>
	''' Liest oder setzt den Wert der Spalte 'iVerwaltung_MitNr'.
	''' </summary>
	Public Property iVerwaltung_MitNr As SqlInt32
		Get
			Return m_iVerwaltung_MitNr
		End Get
		Set (ByVal Value As  SqlInt32)
			m_iVerwaltung_MitNr = Value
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

''' <summary>
''' Holds one entry for a combo box: a key string, the text shown, and the name of the combo box it
''' belongs to; the constructor takes the combo box name first, then the key, then the text, and all
''' three stay changeable through plain properties.
''' </summary>
Public Class ComboboxEntry
    Private m_keyvalue As String
    Private m_name As String
    Private m_comboboxname As String

    Public Property Keyvalue As String
        Get
            Return m_keyvalue
        End Get
        Set(ByVal value As String)
            m_keyvalue = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return m_name
        End Get
        Set(ByVal value As String)
            m_name = value
        End Set
    End Property

    Public Property ComboboxName As String
        Get
            Return m_comboboxname
        End Get
        Set(ByVal value As String)
            m_comboboxname = value
        End Set
    End Property

    Public Sub New(ByVal comboboxname As String, _
                   ByVal keyvalue As String, _
                   ByVal name As String)
        Me.Keyvalue = keyvalue
        Me.Name = name
        Me.ComboboxName = comboboxname
    End Sub
End Class

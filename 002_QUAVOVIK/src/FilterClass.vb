''' <summary>
''' Holds one column name and filter value pair, set through the two-argument constructor or later
''' through add, which overwrites both.
''' </summary>
Public Class FilterClass
    Public Sub New(columname As String, filtervalue As String)
        Me.Columname = columname
        Me.FilterValue = filtervalue
    End Sub
    Public Sub New()
    End Sub

    Public Property Columname As String

    Public Property FilterValue As String

    Public Sub add(columname As String, filtervalue As String)
        Me.Columname = columname
        Me.FilterValue = filtervalue
    End Sub
End Class

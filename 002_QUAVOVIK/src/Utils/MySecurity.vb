Namespace Utils
    ''' <summary>
    ''' The security of the reporting part (004), applied for the Mitarbeiter signed in to the
    ''' program, on the program's connection.
    ''' </summary>
    Public Class MySecurity
        Inherits _FRReporting.Utils.MySecurity

        Protected Overrides ReadOnly Property Mitarbeiternr As Integer
            Get
                Return clsmitarbeiter.iMitarbeiternr.Value
            End Get
        End Property

        Protected Overrides ReadOnly Property Connection As _DataClass.DB.clsConnectionProvider
            Get
                Return conn
            End Get
        End Property
    End Class
End Namespace

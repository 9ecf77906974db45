' Declares the DB_Connection class in the DB namespace; the class has no members.
Namespace DB
Public Class DB_Connection

End Class
End Namespace

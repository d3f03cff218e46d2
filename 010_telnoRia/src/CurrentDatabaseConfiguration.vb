Imports System.Data.Entity

''' <summary>
''' The Entity Framework configuration of CurrentDatabase, found by EF in this assembly. The
''' provider name that bsGlobals.Return_An_Entity_Connection_String writes into the connection
''' string is served by the MariaDB stand-in (stubs/EF6.MariaDb); the database is made by
''' db/start-db.sh, never by EF.
''' </summary>
Public Class CurrentDatabaseConfiguration
    Inherits EF6.MariaDb.MariaDbConfiguration

    Public Sub New()
        MyBase.New("System.Data.SqlClient")
        SetDatabaseInitializer(Of CurrentDatabase)(Nothing)
    End Sub

End Class

' Stand-in for the SQL Server provider of Entity Framework 6: the code-based configuration that
' puts this provider and MySqlConnector's factory under a provider name, and turns off database
' creation (the schema is loaded by the part's db/start-db.sh).
Imports System.Data.Entity

Public Class MariaDbConfiguration
    Inherits DbConfiguration

    Public Sub New(providerInvariantName As String)
        SetProviderServices(providerInvariantName, MariaDbProviderServices.Instance)
        SetProviderFactory(providerInvariantName, MySqlConnector.MySqlConnectorFactory.Instance)
    End Sub

End Class

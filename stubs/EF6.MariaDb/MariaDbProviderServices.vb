' Stand-in for the SQL Server provider of Entity Framework 6: builds the store commands of the
' model's stored procedure calls (function imports) for MariaDB and hands them to MySqlConnector.
' Also reads a whole set (with simple filters) and writes SaveChanges rows; other trees are
' refused with NotSupportedException.
Imports System.Data.Common
Imports System.Data.Entity.Core.Common
Imports System.Data.Entity.Core.Common.CommandTrees
Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Text
Imports MySqlConnector

Public NotInheritable Class MariaDbProviderServices
    Inherits DbProviderServices

    Public Shared ReadOnly Instance As New MariaDbProviderServices()

    Public Const ManifestToken As String = "MariaDB"

    Protected Overrides Function CreateDbCommandDefinition(providerManifest As DbProviderManifest, commandTree As DbCommandTree) As DbCommandDefinition
        Dim command As New MySqlCommand()
        Dim generator As New MariaDbSqlGenerator(command)
        Select Case commandTree.CommandTreeKind
            Case DbCommandTreeKind.Query
                command.CommandText = generator.Query(CType(commandTree, DbQueryCommandTree))
            Case DbCommandTreeKind.Insert
                command.CommandText = generator.Insert(CType(commandTree, DbInsertCommandTree))
            Case DbCommandTreeKind.Update
                command.CommandText = generator.Update(CType(commandTree, DbUpdateCommandTree))
            Case DbCommandTreeKind.Delete
                command.CommandText = generator.Delete(CType(commandTree, DbDeleteCommandTree))
            Case DbCommandTreeKind.Function
                BuildCall(command, CType(commandTree, DbFunctionCommandTree))
            Case Else
                Throw New NotSupportedException("MariaDB stand-in: " & commandTree.CommandTreeKind.ToString())
        End Select
        Return CreateCommandDefinition(command)
    End Function

    Private Shared Sub BuildCall(command As MySqlCommand, functionTree As DbFunctionCommandTree)
        ' The procedure is sent as a CALL text command, and every parameter is an input whatever
        ' its mode in the model. The SQL Server provider instead sends a stored-procedure command
        ' and gives out and in-out parameters their directions.
        Dim text As New StringBuilder("CALL `" & functionTree.EdmFunction.Name & "`(")
        Dim first As Boolean = True
        For Each parameter As FunctionParameter In functionTree.EdmFunction.Parameters
            If Not first Then text.Append(", ")
            first = False
            text.Append("@").Append(parameter.Name)
            Dim storeParameter As New MySqlParameter() With {.ParameterName = parameter.Name, .Direction = ParameterDirection.Input, .Value = DBNull.Value}
            Dim dbType As DbType? = ToDbType(parameter.TypeUsage)
            If dbType.HasValue Then storeParameter.DbType = dbType.Value
            command.Parameters.Add(storeParameter)
        Next
        text.Append(")")
        command.CommandText = text.ToString()
        command.CommandType = CommandType.Text
    End Sub

    Private Shared Function ToDbType(typeUsage As TypeUsage) As DbType?
        Dim primitive = TryCast(typeUsage.EdmType, PrimitiveType)
        If primitive Is Nothing Then Return Nothing
        Select Case primitive.PrimitiveTypeKind
            Case PrimitiveTypeKind.Boolean : Return DbType.Boolean
            Case PrimitiveTypeKind.Byte : Return DbType.Byte
            Case PrimitiveTypeKind.Int16 : Return DbType.Int16
            Case PrimitiveTypeKind.Int32 : Return DbType.Int32
            Case PrimitiveTypeKind.Int64 : Return DbType.Int64
            Case PrimitiveTypeKind.Single : Return DbType.Single
            Case PrimitiveTypeKind.Double : Return DbType.Double
            Case PrimitiveTypeKind.Decimal : Return DbType.Decimal
            Case PrimitiveTypeKind.DateTime : Return DbType.DateTime
            Case PrimitiveTypeKind.Time : Return DbType.Time
            Case PrimitiveTypeKind.String : Return DbType.String
            Case PrimitiveTypeKind.Binary : Return DbType.Binary
            Case PrimitiveTypeKind.Guid : Return DbType.Guid
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' The fixed token comes back without opening the connection, unlike the SQL Server provider,
    ''' which reads the server's version to pick its token.
    ''' </summary>
    Protected Overrides Function GetDbProviderManifestToken(connection As DbConnection) As String
        Return ManifestToken
    End Function

    Protected Overrides Function GetDbProviderManifest(manifestToken As String) As DbProviderManifest
        Return New MariaDbProviderManifest()
    End Function

    Protected Overrides Function DbDatabaseExists(connection As DbConnection, commandTimeout As Integer?, storeItemCollection As Lazy(Of StoreItemCollection)) As Boolean
        Try
            Using probe As New MySqlConnection(connection.ConnectionString)
                probe.Open()
            End Using
            Return True
        Catch ex As MySqlException
            Return False
        End Try
    End Function

End Class

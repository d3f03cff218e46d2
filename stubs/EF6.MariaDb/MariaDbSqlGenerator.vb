' Stand-in for the SQL Server provider of Entity Framework 6: turns the plain command trees that
' EF builds for reading a whole set (with simple filters) and for SaveChanges (insert, update,
' delete of one row) into MariaDB SQL. Every value goes in as a parameter.
Imports System.Data.Entity.Core.Common.CommandTrees
Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Text
Imports MySqlConnector

Friend NotInheritable Class MariaDbSqlGenerator

    Private ReadOnly _Command As MySqlCommand

    Public Sub New(command As MySqlCommand)
        _Command = command
    End Sub

    ''' <summary>
    ''' Only the Table metadata or the set's name is used and any Schema metadata is ignored, unlike
    ''' the SQL Server provider, which writes schema and table together.
    ''' </summary>
    Public Shared Function TableName(entitySet As EntitySetBase) As String
        Dim table As MetadataProperty = Nothing
        If entitySet.MetadataProperties.TryGetValue("Table", False, table) AndAlso table.Value IsNot Nothing Then
            Return "`" & CStr(table.Value) & "`"
        End If
        Return "`" & entitySet.Name & "`"
    End Function

    Public Function Query(tree As DbQueryCommandTree) As String
        For Each parameter In tree.Parameters
            ' Each query parameter is added by name only, untyped and holding DBNull, unlike the
            ' SQL Server provider, which types each parameter from the tree.
            _Command.Parameters.Add(New MySqlParameter(parameter.Key, DBNull.Value))
        Next
        Return SelectOf(tree.Query)
    End Function

    Private Function SelectOf(expression As DbExpression) As String
        Select Case expression.ExpressionKind
            Case DbExpressionKind.Project
                Dim project = CType(expression, DbProjectExpression)
                Dim source = FromOf(project.Input)
                Dim columns As New List(Of String)
                Dim newInstance = TryCast(project.Projection, DbNewInstanceExpression)
                If newInstance Is Nothing Then Throw New NotSupportedException("MariaDB stand-in: projection " & project.Projection.ExpressionKind.ToString())
                Dim i As Integer = 0
                For Each argument As DbExpression In newInstance.Arguments
                    columns.Add(Scalar(argument) & " AS `C" & i & "`")
                    i += 1
                Next
                Return "SELECT " & String.Join(", ", columns) & " " & source
        End Select
        Throw New NotSupportedException("MariaDB stand-in: query " & expression.ExpressionKind.ToString())
    End Function

    Private Function FromOf(binding As DbExpressionBinding) As String
        Select Case binding.Expression.ExpressionKind
            Case DbExpressionKind.Scan
                Return "FROM " & TableName(CType(binding.Expression, DbScanExpression).Target) & " AS `" & binding.VariableName & "`"
            Case DbExpressionKind.Filter
                Dim filter = CType(binding.Expression, DbFilterExpression)
                If filter.Input.Expression.ExpressionKind <> DbExpressionKind.Scan Then Exit Select
                Return "FROM " & TableName(CType(filter.Input.Expression, DbScanExpression).Target) & " AS `" & binding.VariableName & "` WHERE " & Scalar(filter.Predicate, filter.Input.VariableName, binding.VariableName)
        End Select
        Throw New NotSupportedException("MariaDB stand-in: source " & binding.Expression.ExpressionKind.ToString())
    End Function

    ''' <summary>
    ''' A value: a column, a constant (sent as a parameter), a parameter reference, or a comparison
    ''' and its And/Or/Not/IsNull. A property of innerVariable is read as one of outerVariable.
    ''' </summary>
    Private Function Scalar(expression As DbExpression, Optional innerVariable As String = Nothing, Optional outerVariable As String = Nothing) As String
        Select Case expression.ExpressionKind
            Case DbExpressionKind.Property
                Dim prop = CType(expression, DbPropertyExpression)
                Dim instance = TryCast(prop.Instance, DbVariableReferenceExpression)
                If instance Is Nothing Then Return "`" & prop.Property.Name & "`"
                Dim variable = If(instance.VariableName = innerVariable, outerVariable, instance.VariableName)
                Return "`" & variable & "`.`" & prop.Property.Name & "`"
            Case DbExpressionKind.Constant
                Return AddParameter(CType(expression, DbConstantExpression).Value)
            Case DbExpressionKind.Null
                Return "NULL"
            Case DbExpressionKind.ParameterReference
                Return "@" & CType(expression, DbParameterReferenceExpression).ParameterName
            Case DbExpressionKind.Equals, DbExpressionKind.NotEquals, DbExpressionKind.LessThan, DbExpressionKind.LessThanOrEquals, DbExpressionKind.GreaterThan, DbExpressionKind.GreaterThanOrEquals
                Dim comparison = CType(expression, DbComparisonExpression)
                Dim op As String = New Dictionary(Of DbExpressionKind, String) From {
                    {DbExpressionKind.Equals, " = "}, {DbExpressionKind.NotEquals, " <> "}, {DbExpressionKind.LessThan, " < "},
                    {DbExpressionKind.LessThanOrEquals, " <= "}, {DbExpressionKind.GreaterThan, " > "}, {DbExpressionKind.GreaterThanOrEquals, " >= "}}(expression.ExpressionKind)
                Return "(" & Scalar(comparison.Left, innerVariable, outerVariable) & op & Scalar(comparison.Right, innerVariable, outerVariable) & ")"
            Case DbExpressionKind.And
                Dim both = CType(expression, DbAndExpression)
                Return "(" & Scalar(both.Left, innerVariable, outerVariable) & " AND " & Scalar(both.Right, innerVariable, outerVariable) & ")"
            Case DbExpressionKind.Or
                Dim either = CType(expression, DbOrExpression)
                Return "(" & Scalar(either.Left, innerVariable, outerVariable) & " OR " & Scalar(either.Right, innerVariable, outerVariable) & ")"
            Case DbExpressionKind.Not
                Return "(NOT " & Scalar(CType(expression, DbNotExpression).Argument, innerVariable, outerVariable) & ")"
            Case DbExpressionKind.IsNull
                Return "(" & Scalar(CType(expression, DbIsNullExpression).Argument, innerVariable, outerVariable) & " IS NULL)"
        End Select
        Throw New NotSupportedException("MariaDB stand-in: expression " & expression.ExpressionKind.ToString())
    End Function

    Private Shared Function Column(expression As DbExpression) As String
        Return "`" & CType(expression, DbPropertyExpression).Property.Name & "`"
    End Function

    Private Function AddParameter(value As Object) As String
        Dim name As String = "p" & _Command.Parameters.Count
        _Command.Parameters.Add(New MySqlParameter(name, If(value, DBNull.Value)))
        Return "@" & name
    End Function

    Public Function Insert(tree As DbInsertCommandTree) As String
        Dim table = TableName(CType(tree.Target.Expression, DbScanExpression).Target)
        Dim columns As New List(Of String), values As New List(Of String)
        For Each clause As DbSetClause In tree.SetClauses
            columns.Add(Column(clause.Property))
            values.Add(Scalar(clause.Value))
        Next
        Dim sql As New StringBuilder("INSERT INTO " & table & " (" & String.Join(", ", columns) & ") VALUES (" & String.Join(", ", values) & ");")
        If tree.Returning IsNot Nothing Then
            ' The store-generated key comes back in the same row EF reads its values from.
            Dim keyColumn = CType(tree.Target.Expression, DbScanExpression).Target.ElementType.KeyMembers(0).Name
            Dim returned As New List(Of String)
            For Each argument As DbExpression In CType(tree.Returning, DbNewInstanceExpression).Arguments
                returned.Add(Column(argument))
            Next
            sql.Append(" SELECT " & String.Join(", ", returned) & " FROM " & table & " WHERE `" & keyColumn & "` = LAST_INSERT_ID();")
        End If
        Return sql.ToString()
    End Function

    Public Function Update(tree As DbUpdateCommandTree) As String
        Dim table = TableName(CType(tree.Target.Expression, DbScanExpression).Target)
        Dim sets As New List(Of String)
        For Each clause As DbSetClause In tree.SetClauses
            sets.Add(Column(clause.Property) & " = " & Scalar(clause.Value))
        Next
        ' With nothing to set, no statement touches the row, so ROW_COUNT() reports whatever ran
        ' before. The SQL Server provider instead runs a dummy update with the tree's predicate,
        ' so the count still says whether that row exists.
        If sets.Count = 0 Then Return "SELECT ROW_COUNT()"
        Return "UPDATE " & table & " SET " & String.Join(", ", sets) & " WHERE " & Scalar(tree.Predicate, tree.Target.VariableName, Nothing).Replace("``.", "")
    End Function

    Public Function Delete(tree As DbDeleteCommandTree) As String
        Dim table = TableName(CType(tree.Target.Expression, DbScanExpression).Target)
        Return "DELETE FROM " & table & " WHERE " & Scalar(tree.Predicate, tree.Target.VariableName, Nothing).Replace("``.", "")
    End Function

End Class

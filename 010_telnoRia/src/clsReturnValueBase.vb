' Carries a result back to a caller. The constructor sets ReturnStatus to True, and code that
' fails sets it to False with a message, as SetPropertyValue does. The class also reads and writes
' any object's public properties by name through reflection. ReturnPropertyList describes the
' public properties of its own runtime type as lowercase names, each paired with a simple type
' name produced by ParseType.
Imports System.Reflection
Imports valtaVan.clsGlobalStructures

Public Class clsReturnValueBase

    '-------------------------------------------------------------------------------------------------------
    '  Common class for passing information back to the calling routine. Used to
    '  store the return value for a given function.
    '-------------------------------------------------------------------------------------------------------
    Public Property ReturnStatus As Boolean
    Public Property ReturnStatusMessage As String = ""
    Public Property ReturnInteger As Integer
    Public Property ReturnValueInteger As Integer
    Public Property ReturnValueString As String = ""
    Public Property ReturnMessage As String = ""
    Public Property ReturnValueBoolean As Boolean

    Public Sub New()

        Me.ReturnStatus = True

    End Sub

    Public Function GetPropertyValue(ByVal obj As Object, ByVal PropName As String) As Object

        ' GetProperty yields Nothing for an unknown or differently cased name, and GetValue then
        ' throws. Unlike SetPropertyValue, nothing here catches that exception.
        Return obj.GetType.GetProperty(PropName).GetValue(obj, BindingFlags.GetProperty, Nothing, Nothing, Nothing)

    End Function

    Public Function SetPropertyValue(ByVal obj As Object, ByVal PropName As String, ByVal objValue As Object) As clsReturnValueBase
        Dim objRet As New clsReturnValueBase
        objRet.ReturnStatus = True

        Try
            ' A missing property or a value of the wrong type throws here. The exception becomes
            ' ReturnStatus False plus a message instead of reaching the caller.
            obj.GetType.GetProperty(PropName).SetValue(obj, objValue)

        Catch ex As Exception
            Dim strFunctionName As String = System.Reflection.MethodBase.GetCurrentMethod.DeclaringType.FullName
            Dim strContainingProcedureName As String = System.Reflection.MethodBase.GetCurrentMethod.Name

            'Set Error flag and update error message.
            objRet.ReturnStatus = False
            objRet.ReturnStatusMessage = "An exception was thrown in " & strFunctionName & ", function " & strContainingProcedureName & ". The following error data was generated: " & ex.Message

        End Try

        Return objRet

    End Function

    Public Sub test()

        Dim objtestList As New clsBaseList(Of JobRecord)

    End Sub


    Public Function ReturnPropertyList() As List(Of PropertyData)

        Dim returnVal As New List(Of PropertyData)
        ' Because this uses Me.GetType, a derived class lists its own public properties too. The
        ' order is whatever GetProperties yields.
        For Each Prop In Me.GetType.GetProperties
            Dim Field As New PropertyData
            Field.PropertyName = Prop.Name.ToLower
            '*****************************************************************************
            'Check how prop. type is being returned
            'API has to determine what proper type is being used on the client side
            '*****************************************************************************
            If (Prop.PropertyType.FullName.ToUpper.Contains("NULLABLE")) Then                                               'Handle nullable type
                ' A nullable FullName embeds the inner type, so Nullable(Of Int32) maps to
                ' integer. A nullable type that ParseType does not know keeps its full name.
                Field.PropertyType = ParseType(Prop.PropertyType.FullName)
            Else
                If (Prop.PropertyType.FullName.ToUpper.Contains("BYTE[]")) Then                                             'Don't return array type
                    Field.PropertyType = "string"
                Else
                    ' The name is lowercased first, so Int32 becomes int32 and maps to integer,
                    ' while String stays string.
                    Field.PropertyType = ParseType(Prop.PropertyType.Name.ToLower)

                End If               'Handle non-nullable type
            End If
            returnVal.Add(Field)
        Next

        Return returnVal

    End Function

    Private Function ParseType(ByVal fullName As String) As String
        ParseType = fullName
        ' Matching is by substring after upper-casing, so UInt32 also maps to integer and
        ' DateTimeOffset maps to dateTime. INT64 is tested first, and anything unmatched is
        ' returned unchanged.
        If (fullName.ToString.ToUpper.Contains("INT64")) Then
            ParseType = "long"
        ElseIf (fullName.ToString.ToUpper.Contains("INT32")) Then
            ParseType = "integer"
        ElseIf (fullName.ToString.ToUpper.Contains("DATETIME")) Then
            ParseType = "dateTime"
        ElseIf (fullName.ToString.ToUpper.Contains("DECIMAL")) Then
            ParseType = "decimal"
        ElseIf (fullName.ToString.ToUpper.Contains("BOOLEAN")) Then
            ParseType = "boolean"
        End If
    End Function

    Public Overridable Sub VerifyNullValues()
    End Sub

End Class

''' <summary>
''' Supplies typed fallbacks for empty inputs. CheckNull returns its input unchanged unless VarType
''' reports Empty, Null or Object. In those cases it returns the caller's default, or else a
''' per-type empty value. CheckBooleanNull turns anything that is not a Boolean into False.
''' </summary>
Public Class NullCheck
    Public Shared Function CheckNull(ByVal psVariant As Object, ByVal psImpliedType As bsGlobals.nVarType, Optional ByRef psDefaultValue As Object = Nothing) As Object

        Select Case VarType(psVariant)
            ' Nothing and unrecognized reference types report as Object, so a custom class
            ' instance passed with vrInteger returns 0.
            Case VariantType.Empty, VariantType.Null, VariantType.Object
                Select Case psImpliedType
                    Case bsGlobals.nVarType.vrstring
                        If IsNothing(psDefaultValue) Then
                            Return ""
                        Else
                            Return psDefaultValue
                        End If

                    Case bsGlobals.nVarType.vrInteger
                        If IsNothing(psDefaultValue) Then
                            Return 0
                        Else
                            Return psDefaultValue
                        End If
                    Case bsGlobals.nVarType.vrDate
                        If IsNothing(psDefaultValue) Then
                            Return Date.MinValue
                        Else
                            Return psDefaultValue
                        End If
                    Case Else
                        If IsNothing(psDefaultValue) Then
                            Return ""
                        Else
                            Return psDefaultValue
                        End If
                End Select
            Case Else
                Return psVariant
        End Select

    End Function

    Public Shared Function CheckBooleanNull(ByVal psVariable As Object) As Boolean
        ' Only a real Boolean is converted; DBNull, a boxed 1 or the string "True" all give False.
        If IsDBNull(psVariable) Or Not TypeOf psVariable Is Boolean Then
            Return False
        Else
            Return CBool(psVariable)
        End If
    End Function
End Class

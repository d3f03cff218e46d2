' Stand-in for the SQL Server provider of Entity Framework 6: the MariaDB column types
' (ProviderManifest.xml) and how they pair with the model's types.
Imports System.Data.Entity.Core.Common
Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Xml

Public NotInheritable Class MariaDbProviderManifest
    Inherits DbXmlEnabledProviderManifest

    Public Sub New()
        MyBase.New(OpenManifest())
    End Sub

    Private Shared Function OpenManifest() As XmlReader
        Return XmlReader.Create(GetType(MariaDbProviderManifest).Assembly.GetManifestResourceStream("EF6.MariaDb.ProviderManifest.xml"))
    End Function

    Protected Overrides Function GetDbInformation(informationType As String) As XmlReader
        Throw New System.Data.Entity.Core.ProviderIncompatibleException("The MariaDB stand-in holds no store schema: " & informationType)
    End Function

    Public Overrides Function GetEdmType(storeType As TypeUsage) As TypeUsage
        Dim storePrimitive = CType(storeType.EdmType, PrimitiveType)
        Dim edmPrimitive = PrimitiveType.GetEdmPrimitiveType(storePrimitive.PrimitiveTypeKind)
        Select Case storePrimitive.PrimitiveTypeKind
            Case PrimitiveTypeKind.String
                Dim maxLength As Facet = Nothing
                If storeType.Facets.TryGetValue("MaxLength", False, maxLength) AndAlso maxLength.Value IsNot Nothing AndAlso Not maxLength.IsUnbounded AndAlso storePrimitive.Name = "varchar" Then
                    Return TypeUsage.CreateStringTypeUsage(edmPrimitive, True, False, CInt(maxLength.Value))
                End If
                Return TypeUsage.CreateStringTypeUsage(edmPrimitive, True, False)
            Case PrimitiveTypeKind.Binary
                Return TypeUsage.CreateBinaryTypeUsage(edmPrimitive, False)
            Case PrimitiveTypeKind.Decimal
                Dim precision As Facet = Nothing, scale As Facet = Nothing
                If storeType.Facets.TryGetValue("Precision", False, precision) AndAlso storeType.Facets.TryGetValue("Scale", False, scale) AndAlso precision.Value IsNot Nothing AndAlso scale.Value IsNot Nothing Then
                    Return TypeUsage.CreateDecimalTypeUsage(edmPrimitive, CByte(precision.Value), CByte(scale.Value))
                End If
                Return TypeUsage.CreateDecimalTypeUsage(edmPrimitive)
            Case PrimitiveTypeKind.DateTime
                Return TypeUsage.CreateDateTimeTypeUsage(edmPrimitive, Nothing)
            Case PrimitiveTypeKind.Time
                Return TypeUsage.CreateTimeTypeUsage(edmPrimitive, Nothing)
            Case Else
                Return TypeUsage.CreateDefaultTypeUsage(edmPrimitive)
        End Select
    End Function

    Public Overrides Function GetStoreType(edmType As TypeUsage) As TypeUsage
        Dim edmPrimitive = CType(edmType.EdmType, PrimitiveType)
        Dim name As String
        Select Case edmPrimitive.PrimitiveTypeKind
            Case PrimitiveTypeKind.Boolean : name = "bit"
            Case PrimitiveTypeKind.Byte : name = "tinyint"
            Case PrimitiveTypeKind.Int16 : name = "smallint"
            Case PrimitiveTypeKind.Int32 : name = "int"
            Case PrimitiveTypeKind.Int64 : name = "bigint"
            Case PrimitiveTypeKind.Single : name = "float"
            Case PrimitiveTypeKind.Double : name = "double"
            Case PrimitiveTypeKind.Decimal : name = "decimal"
            Case PrimitiveTypeKind.DateTime : name = "datetime"
            Case PrimitiveTypeKind.Time : name = "time"
            Case PrimitiveTypeKind.String : name = "longtext"
            Case PrimitiveTypeKind.Binary : name = "longblob"
            Case Else
                Throw New NotSupportedException("No MariaDB type for " & edmPrimitive.Name)
        End Select
        Dim storePrimitive = GetStoreTypes().First(Function(t) t.Name = name)
        Select Case edmPrimitive.PrimitiveTypeKind
            Case PrimitiveTypeKind.String : Return TypeUsage.CreateStringTypeUsage(storePrimitive, True, False)
            Case PrimitiveTypeKind.Binary : Return TypeUsage.CreateBinaryTypeUsage(storePrimitive, False)
            Case PrimitiveTypeKind.Decimal : Return TypeUsage.CreateDecimalTypeUsage(storePrimitive, 18, 4)
            Case PrimitiveTypeKind.DateTime : Return TypeUsage.CreateDateTimeTypeUsage(storePrimitive, Nothing)
            Case PrimitiveTypeKind.Time : Return TypeUsage.CreateTimeTypeUsage(storePrimitive, Nothing)
            Case Else : Return TypeUsage.CreateDefaultTypeUsage(storePrimitive)
        End Select
    End Function

End Class

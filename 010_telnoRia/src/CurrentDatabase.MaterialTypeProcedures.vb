' Wraps database stored procedures as methods on the Entity Framework context. Each method turns
' its arguments into named ObjectParameter values and passes them, with the procedure name, to the
' underlying ObjectContext's ExecuteFunction. Procedures that change rows return an Integer, while
' the two readers return ObjectResult sequences of MaterialType entities or String values.
Imports System
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' A Nothing argument still yields a parameter, built from its type alone, so the procedure
    ''' always receives all three named parameters. A missing one arrives as a database NULL: for
    ''' example, priority Nothing becomes a Long-typed NULL Priority.
    ''' </summary>
    Public Overridable Function spUpdateInsideLayers(insideLayerGUID As String, layerName As String, priority As Nullable(Of Long)) As Integer
        Dim insideLayerGUIDParameter As ObjectParameter = If(insideLayerGUID IsNot Nothing, New ObjectParameter("InsideLayerGUID", insideLayerGUID), New ObjectParameter("InsideLayerGUID", GetType(String)))

        Dim layerNameParameter As ObjectParameter = If(layerName IsNot Nothing, New ObjectParameter("LayerName", layerName), New ObjectParameter("LayerName", GetType(String)))

        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Long)))

        ' The context is cast to IObjectContextAdapter because DbContext reaches ExecuteFunction
        ' only through its ObjectContext. The Integer returned is the affected-row count reported
        ' by that call.
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("spUpdateInsideLayers", insideLayerGUIDParameter, layerNameParameter, priorityParameter)
    End Function

    Public Overridable Function sp_MaterialType_DeleteRow(materialTypeGUID As String) As Integer
        Dim materialTypeGUIDParameter As ObjectParameter = If(materialTypeGUID IsNot Nothing, New ObjectParameter("MaterialTypeGUID", materialTypeGUID), New ObjectParameter("MaterialTypeGUID", GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_MaterialType_DeleteRow", materialTypeGUIDParameter)
    End Function

    ''' <summary>
    ''' The ObjectResult is read from the database as it is enumerated and can be enumerated only
    ''' once, so copy it to a list if a second pass is needed.
    ''' </summary>
    Public Overridable Function sp_MaterialType_GetAllRecords() As ObjectResult(Of MaterialType)
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of MaterialType)("sp_MaterialType_GetAllRecords")
    End Function

    ''' <summary>
    ''' Runs the same query, but mergeOption decides how returned MaterialType rows relate to
    ''' entities the context already tracks; NoTracking, for example, leaves them untracked.
    ''' </summary>
    Public Overridable Function sp_MaterialType_GetAllRecords(mergeOption As MergeOption) As ObjectResult(Of MaterialType)
        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of MaterialType)("sp_MaterialType_GetAllRecords", mergeOption)
    End Function

    Public Overridable Function sp_MaterialType_Insert(materialTypeGUID As String, materialTypeName As String) As Integer
        Dim materialTypeGUIDParameter As ObjectParameter = If(materialTypeGUID IsNot Nothing, New ObjectParameter("MaterialTypeGUID", materialTypeGUID), New ObjectParameter("MaterialTypeGUID", GetType(String)))

        Dim materialTypeNameParameter As ObjectParameter = If(materialTypeName IsNot Nothing, New ObjectParameter("MaterialTypeName", materialTypeName), New ObjectParameter("MaterialTypeName", GetType(String)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_MaterialType_Insert", materialTypeGUIDParameter, materialTypeNameParameter)
    End Function

    ''' <summary>
    ''' The dimensions and stock type follow the same rule: a missing value is sent as a typed
    ''' Decimal or Integer NULL, and its meaning is left to the procedure.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectAllCustomIDByXandYDimandMatCode(materialCode As String, xDim As Nullable(Of Decimal), yDim As Nullable(Of Decimal), stockType As Nullable(Of Integer)) As ObjectResult(Of String)
        Dim materialCodeParameter As ObjectParameter = If(materialCode IsNot Nothing, New ObjectParameter("MaterialCode", materialCode), New ObjectParameter("MaterialCode", GetType(String)))

        Dim xDimParameter As ObjectParameter = If(xDim.HasValue, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(Decimal)))

        Dim yDimParameter As ObjectParameter = If(yDim.HasValue, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(Decimal)))

        Dim stockTypeParameter As ObjectParameter = If(stockType.HasValue, New ObjectParameter("StockType", stockType), New ObjectParameter("StockType", GetType(Integer)))

        Return CType(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of String)("sp_Scrap_SelectAllCustomIDByXandYDimandMatCode", materialCodeParameter, xDimParameter, yDimParameter, stockTypeParameter)
    End Function

End Class

' Wraps a set of database stored procedures for scrap records, plus one system-defaults delete, as
' typed methods on the Entity Framework context. Every method turns its arguments into named
' ObjectParameter objects and then runs the procedure by name through the ObjectContext that sits
' under this DbContext. Row-returning calls give an ObjectResult of Scrap entities, and each has
' an overload that takes a MergeOption. Non-query calls return the Integer that the non-generic
' ExecuteFunction reports as rows affected. The methods share no state beyond the context itself
' and need no call order.
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure

Partial Public Class CurrentDatabase
    Inherits DbContext

    ''' <summary>
    ''' Sends all twelve scrap fields to the insert procedure in one call; each argument is
    ''' optional, and a missing one reaches the procedure as a database NULL rather than being left
    ''' out.
    ''' </summary>
    Public Overridable Function sp_Scrap_Insert(ByVal materialID As Global.System.Nullable(Of Long), ByVal yDim As String, ByVal xDim As String, ByVal qty As Global.System.Nullable(Of Integer), ByVal priority As Global.System.Nullable(Of Integer), ByVal description As String, ByVal materialCode As String, ByVal stockType As String, ByVal cost As String, ByVal recordLocked As Global.System.Nullable(Of Boolean), ByVal bin As String, ByVal customID As String) As Integer
        ' A value is boxed into the parameter; boxing a Nullable(Of Long) that has a value yields
        ' a plain Long, so both branches give the parameter the type Long. With no value, the
        ' typed constructor still declares the parameter, so the procedure's argument list stays
        ' complete and its value goes as NULL.
        Dim MaterialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        ' For strings, only Nothing counts as missing; an empty string has a value and is sent as
        ' is, not turned into NULL.
        Dim yDimParameter As ObjectParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))

        Dim xDimParameter As ObjectParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))

        ' Example: qty = 5 sends Qty with the value 5, while qty = Nothing sends a Qty parameter
        ' typed Integer with no value, which the procedure receives as NULL.
        Dim qtyParameter As ObjectParameter = If(qty.HasValue, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(Integer)))

        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Integer)))

        Dim descriptionParameter As ObjectParameter = If(description IsNot Nothing, New ObjectParameter("Description", description), New ObjectParameter("Description", GetType(String)))

        Dim materialCodeParameter As ObjectParameter = If(materialCode IsNot Nothing, New ObjectParameter("MaterialCode", materialCode), New ObjectParameter("MaterialCode", GetType(String)))

        Dim stockTypeParameter As ObjectParameter = If(stockType IsNot Nothing, New ObjectParameter("StockType", stockType), New ObjectParameter("StockType", GetType(String)))

        ' Cost is typed String here, so it is passed as text, and any numeric form of it is left
        ' to the procedure.
        Dim costParameter As ObjectParameter = If(cost IsNot Nothing, New ObjectParameter("Cost", cost), New ObjectParameter("Cost", GetType(String)))

        Dim recordLockedParameter As ObjectParameter = If(recordLocked.HasValue, New ObjectParameter("RecordLocked", recordLocked), New ObjectParameter("RecordLocked", GetType(Boolean)))

        Dim binParameter As ObjectParameter = If(bin IsNot Nothing, New ObjectParameter("Bin", bin), New ObjectParameter("Bin", GetType(String)))

        Dim customIDParameter As ObjectParameter = If(customID IsNot Nothing, New ObjectParameter("CustomID", customID), New ObjectParameter("CustomID", GetType(String)))

        ' The context implements IObjectContextAdapter explicitly, so the cast is needed to reach
        ' ObjectContext. The string names given to the parameters must match the parameter names
        ' of the function import in the model, and the parameters are passed in the order the
        ' import lists them.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Scrap_Insert", MaterialIDParameter, yDimParameter, xDimParameter, qtyParameter, priorityParameter, descriptionParameter, materialCodeParameter, stockTypeParameter, costParameter, recordLockedParameter, binParameter, customIDParameter)
    End Function


    ''' <summary>
    ''' Returns every scrap row as Scrap entities, using the context's default merge behaviour for
    ''' rows it already tracks.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectAll() As ObjectResult(Of Scrap)

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAll")
    End Function

    ''' <summary>
    ''' With this overload the caller chooses how returned rows merge with entities the context
    ''' already tracks, for example NoTracking to read rows without attaching them.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectAll(ByVal mergeOption As MergeOption) As ObjectResult(Of Scrap)

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAll", mergeOption)
    End Function


    ''' <summary>
    ''' Filters scrap rows by material code; a Nothing code is sent as NULL, and the procedure alone
    ''' decides which rows that matches.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectAllByMaterialCode(ByVal materialCode As String) As ObjectResult(Of Scrap)
        Dim materialCodeParameter As ObjectParameter = If(materialCode IsNot Nothing, New ObjectParameter("MaterialCode", materialCode), New ObjectParameter("MaterialCode", GetType(String)))

        ' The ObjectResult is read from the database as it is enumerated and can be enumerated
        ' only once, so a caller that needs the rows twice must copy them into a list first.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAllByMaterialCode", materialCodeParameter)
    End Function

    Public Overridable Function sp_Scrap_SelectAllByMaterialCode(ByVal materialCode As String, ByVal mergeOption As MergeOption) As ObjectResult(Of Scrap)
        Dim materialCodeParameter As ObjectParameter = If(materialCode IsNot Nothing, New ObjectParameter("MaterialCode", materialCode), New ObjectParameter("MaterialCode", GetType(String)))

        ' In the merge-option overloads the MergeOption comes before the parameters, because that
        ' is the order the ExecuteFunction signature takes them in.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAllByMaterialCode", mergeOption, materialCodeParameter)
    End Function


    ''' <summary>
    ''' Calls a separate procedure that takes the same MaterialCode parameter; the C# side is
    ''' identical to the plain version, and only the procedure name differs.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectAllByMaterialCodeAlternate(ByVal materialCode As String) As ObjectResult(Of Scrap)
        Dim materialCodeParameter As ObjectParameter = If(materialCode IsNot Nothing, New ObjectParameter("MaterialCode", materialCode), New ObjectParameter("MaterialCode", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAllByMaterialCodeAlternate", materialCodeParameter)
    End Function

    Public Overridable Function sp_Scrap_SelectAllByMaterialCodeAlternate(ByVal materialCode As String, ByVal mergeOption As MergeOption) As ObjectResult(Of Scrap)
        Dim materialCodeParameter As ObjectParameter = If(materialCode IsNot Nothing, New ObjectParameter("MaterialCode", materialCode), New ObjectParameter("MaterialCode", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAllByMaterialCodeAlternate", mergeOption, materialCodeParameter)
    End Function


    ''' <summary>
    ''' Selects scrap rows by material id, passing NULL when the id has no value.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectAllByMaterialID(ByVal materialID As Global.System.Nullable(Of Long)) As ObjectResult(Of Scrap)
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAllByMaterialID", materialIDParameter)
    End Function

    Public Overridable Function sp_Scrap_SelectAllByMaterialID(ByVal materialID As Global.System.Nullable(Of Long), ByVal mergeOption As MergeOption) As ObjectResult(Of Scrap)
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAllByMaterialID", mergeOption, materialIDParameter)
    End Function


    ''' <summary>
    ''' Same parameter and return shape as the by-material-id query, but it calls the Alternate
    ''' procedure.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectAllByMaterialIDAlternate(ByVal materialID As Global.System.Nullable(Of Long)) As ObjectResult(Of Scrap)
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAllByMaterialIDAlternate", materialIDParameter)
    End Function

    Public Overridable Function sp_Scrap_SelectAllByMaterialIDAlternate(ByVal materialID As Global.System.Nullable(Of Long), ByVal mergeOption As MergeOption) As ObjectResult(Of Scrap)
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectAllByMaterialIDAlternate", mergeOption, materialIDParameter)
    End Function


    ''' <summary>
    ''' Runs a procedure that returns one scalar column, read as Nullable(Of Long), for a material
    ''' id and a stock type; either argument may be sent as NULL.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectAllByMaterialIDCount(ByVal materialID As Global.System.Nullable(Of Long), ByVal stockType As String) As ObjectResult(Of Global.System.Nullable(Of Long))
        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Dim stockTypeParameter As ObjectParameter = If(stockType IsNot Nothing, New ObjectParameter("StockType", stockType), New ObjectParameter("StockType", GetType(String)))

        ' The result is still a sequence, so a caller reads the count by taking its first element,
        ' and that element can itself be Nothing.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Global.System.Nullable(Of Long))("sp_Scrap_SelectAllByMaterialIDCount", materialIDParameter, stockTypeParameter)
    End Function


    ''' <summary>
    ''' Fetches scrap rows for one scrap id; the result is a sequence even so, and the caller must
    ''' enumerate it to get the row.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectRow(ByVal scrapID As Global.System.Nullable(Of Long)) As ObjectResult(Of Scrap)
        Dim scrapIDParameter As ObjectParameter = If(scrapID.HasValue, New ObjectParameter("ScrapID", scrapID), New ObjectParameter("ScrapID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectRow", scrapIDParameter)
    End Function

    ''' <summary>
    ''' Passing NoTracking here gives a detached copy of the row, whereas the default AppendOnly
    ''' hands back the instance the context already tracks for that key.
    ''' </summary>
    Public Overridable Function sp_Scrap_SelectRow(ByVal scrapID As Global.System.Nullable(Of Long), ByVal mergeOption As MergeOption) As ObjectResult(Of Scrap)
        Dim scrapIDParameter As ObjectParameter = If(scrapID.HasValue, New ObjectParameter("ScrapID", scrapID), New ObjectParameter("ScrapID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Scrap)("sp_Scrap_SelectRow", mergeOption, scrapIDParameter)
    End Function


    ''' <summary>
    ''' Sends the scrap id along with every editable field. Unlike the insert, it passes no
    ''' RecordLocked parameter, and fields given as Nothing go to the procedure as NULL rather than
    ''' being skipped.
    ''' </summary>
    Public Overridable Function sp_Scrap_Update(ByVal scrapID As Global.System.Nullable(Of Long), ByVal materialID As Global.System.Nullable(Of Long), ByVal yDim As String, ByVal xDim As String, ByVal qty As Global.System.Nullable(Of Integer), ByVal priority As Global.System.Nullable(Of Integer), ByVal description As String, ByVal materialCode As String, ByVal stockType As String, ByVal cost As String, ByVal bin As String, ByVal customID As String) As Integer
        ' ScrapID identifies which row the procedure updates; it is typed Long in both branches,
        ' like the other id parameters.
        Dim scrapIDParameter As ObjectParameter = If(scrapID.HasValue, New ObjectParameter("ScrapID", scrapID), New ObjectParameter("ScrapID", GetType(Long)))

        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Dim yDimParameter As ObjectParameter = If(yDim IsNot Nothing, New ObjectParameter("YDim", yDim), New ObjectParameter("YDim", GetType(String)))

        Dim xDimParameter As ObjectParameter = If(xDim IsNot Nothing, New ObjectParameter("XDim", xDim), New ObjectParameter("XDim", GetType(String)))

        Dim qtyParameter As ObjectParameter = If(qty.HasValue, New ObjectParameter("Qty", qty), New ObjectParameter("Qty", GetType(Integer)))

        Dim priorityParameter As ObjectParameter = If(priority.HasValue, New ObjectParameter("Priority", priority), New ObjectParameter("Priority", GetType(Integer)))

        Dim descriptionParameter As ObjectParameter = If(description IsNot Nothing, New ObjectParameter("Description", description), New ObjectParameter("Description", GetType(String)))

        Dim materialCodeParameter As ObjectParameter = If(materialCode IsNot Nothing, New ObjectParameter("MaterialCode", materialCode), New ObjectParameter("MaterialCode", GetType(String)))

        Dim stockTypeParameter As ObjectParameter = If(stockType IsNot Nothing, New ObjectParameter("StockType", stockType), New ObjectParameter("StockType", GetType(String)))

        Dim costParameter As ObjectParameter = If(cost IsNot Nothing, New ObjectParameter("Cost", cost), New ObjectParameter("Cost", GetType(String)))

        Dim binParameter As ObjectParameter = If(bin IsNot Nothing, New ObjectParameter("Bin", bin), New ObjectParameter("Bin", GetType(String)))

        Dim customIDParameter As ObjectParameter = If(customID IsNot Nothing, New ObjectParameter("CustomID", customID), New ObjectParameter("CustomID", GetType(String)))

        ' The returned Integer is the affected-row count reported by ExecuteFunction, which a
        ' caller can check to see whether any row changed.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Scrap_Update", scrapIDParameter, materialIDParameter, yDimParameter, xDimParameter, qtyParameter, priorityParameter, descriptionParameter, materialCodeParameter, stockTypeParameter, costParameter, binParameter, customIDParameter)
    End Function


    ''' <summary>
    ''' Passes an old material id together with a new material id and material code to a procedure
    ''' that reassigns scrap records between materials; the three parameters keep this order.
    ''' </summary>
    Public Overridable Function sp_Scrap_UpdateToNewMat(ByVal oldMaterialID As Global.System.Nullable(Of Long), ByVal materialID As Global.System.Nullable(Of Long), ByVal materialCode As String) As Integer
        Dim oldMaterialIDParameter As ObjectParameter = If(oldMaterialID.HasValue, New ObjectParameter("OldMaterialID", oldMaterialID), New ObjectParameter("OldMaterialID", GetType(Long)))

        Dim materialIDParameter As ObjectParameter = If(materialID.HasValue, New ObjectParameter("MaterialID", materialID), New ObjectParameter("MaterialID", GetType(Long)))

        Dim materialCodeParameter As ObjectParameter = If(materialCode IsNot Nothing, New ObjectParameter("MaterialCode", materialCode), New ObjectParameter("MaterialCode", GetType(String)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_Scrap_UpdateToNewMat", oldMaterialIDParameter, materialIDParameter, materialCodeParameter)
    End Function


    ''' <summary>
    ''' Deletes a system-defaults row by its SysPrefID and returns the affected-row count; an id
    ''' with no value is sent as NULL.
    ''' </summary>
    Public Overridable Function sp_SystemDefaults_DeleteRow(ByVal sysPrefID As Global.System.Nullable(Of Long)) As Integer
        Dim sysPrefIDParameter As ObjectParameter = If(sysPrefID.HasValue, New ObjectParameter("SysPrefID", sysPrefID), New ObjectParameter("SysPrefID", GetType(Long)))

        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction("sp_SystemDefaults_DeleteRow", sysPrefIDParameter)
    End Function

End Class

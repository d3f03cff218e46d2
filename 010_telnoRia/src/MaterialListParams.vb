' Turns lists of material records into flat, positional value lists for a formatter. Each class
' walks its MaterialList and, for each material, brackets a fixed sequence of AddData calls
' between StartList and EndList, so the call order is the record layout the reader sees. Missing
' values are replaced by NullCheck.CheckNull results or by literal defaults, and flags become
' ON/OFF or 1/0 text. MaterialListParams writes the full record. MaterialListParamsPre writes a
' shorter, reordered one and needs its cncNestDictionary filled for every material code before
' Format is called.
Option Compare Text
Imports System.Runtime.Serialization
<Serializable>
<DataContract>
Public Class MaterialListParams
    Implements IFormattable

    ''' <summary>
    ''' Both lists start empty rather than Nothing, so Format on a fresh instance emits no records
    ''' instead of failing.
    ''' </summary>
    Private _materialList As New List(Of MaterialDTO)
    Private _partMaterialList As New List(Of MaterialDTO)

    ''' <summary>
    ''' Emits one list per material, in MaterialList order; an empty list produces no StartList or
    ''' EndList calls at all. Every AddData is positional, so inserting, removing or reordering a
    ''' call shifts every later field for the reader.
    ''' </summary>
    Public Sub Format(ByVal FormatEngine As IFormatter) Implements IFormattable.Format

        For Each mat In MaterialList
            FormatEngine.StartList()
#Disable Warning BC42016 ' Conversion from 'Boolean?' to 'Boolean' is not allowed. Use the '.Value' property or the 'If' operator to explicitly convert a nullable value to its underlying value type.
            ' Combined inventory flag, True when InventoryToDiffMat or InventoryScrap is True. A
            ' flag holding no value counts as not set, so Nothing and True still gives True, while
            ' Nothing and False leaves it False.
            Dim entireMaterialFlag As Boolean = False
            If mat.InventoryToDiffMat = True Or mat.InventoryScrap = True Then
                entireMaterialFlag = True
            End If
#Enable Warning BC42016 ' Conversion from 'Boolean?' to 'Boolean' is not allowed. Use the '.Value' property or the 'If' operator to explicitly convert a nullable value to its underlying value type.
            ' MatCode must be set: it is trimmed with no null check, and a null code ends Format
            ' with an exception partway through the output.
            FormatEngine.AddData(mat.MatCode.Trim)
            FormatEngine.AddData(NullCheck.CheckNull(mat.MatDesc, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.YDim, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.XDim, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Rotation, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Thickness, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.BridgeWidth, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.LEdgeAllowance, bsGlobals.nVarType.nString, Nothing))
            ' When CutScrap is True the minimum drop-off is sent, otherwise the fixed "99999". IIf
            ' evaluates both branches, so CheckNull on MinDropOff runs even when its result is
            ' discarded.
            FormatEngine.AddData(IIf(mat.CutScrap = True, NullCheck.CheckNull(mat.MinDropOff, bsGlobals.nVarType.nString, Nothing), "99999"))
            FormatEngine.AddData(NullCheck.CheckNull(mat.REdgeAllowance, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.TEdgeAllowance, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.BEdgeAllowance, bsGlobals.nVarType.nString, Nothing))
            ' Empty placeholder that keeps every following field in its position.
            FormatEngine.AddData("")
            FormatEngine.AddData(NullCheck.CheckNull(mat.MaterialHandlingCode, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute1, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute2, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute3, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute4, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute5, bsGlobals.nVarType.nString, Nothing))
            ' CutScrap passes through CheckNull as a boolean before the comparison, then goes out
            ' as ON or OFF.
            FormatEngine.AddData(IIf(NullCheck.CheckNull(mat.CutScrap, bsGlobals.nVarType.nBoolean, Nothing) = True, "ON", "OFF"))
            ' Reports the combined inventory flag computed at the top of the loop.
            FormatEngine.AddData(IIf(NullCheck.CheckNull(entireMaterialFlag, bsGlobals.nVarType.nBoolean, Nothing) = True, "ON", "OFF"))
            FormatEngine.AddData(IIf(mat.UseScrap = True, "ON", "OFF"))
            FormatEngine.AddData(NullCheck.CheckNull(mat.ScrapCutDistFromPart, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(IIf(NullCheck.CheckNull(mat.Z0IsTop, bsGlobals.nVarType.nBoolean, Nothing) = True, "ON", "OFF"))
            ' Fields checked only with IsDBNull get a literal default for DBNull.Value, so a
            ' DBNull cost becomes "0.00". IsDBNull is False for Nothing, so a Nothing value
            ' reaches AddData unchanged.
            FormatEngine.AddData(IIf(IsDBNull(mat.Cost), "0.00", mat.Cost))
            FormatEngine.AddData(IIf(IsDBNull(mat.NestType), "0", mat.NestType))
            FormatEngine.AddData(IIf(IsDBNull(mat.IrEdgeAllowance), "0.125", mat.IrEdgeAllowance))
            FormatEngine.AddData(IIf(IsDBNull(mat.JobsPerCart), "100", mat.JobsPerCart))
            FormatEngine.AddData(IIf(IsDBNull(mat.OpenCartThreshold), "95", mat.OpenCartThreshold))
            FormatEngine.AddData(IIf(IsDBNull(mat.Qty), "9999", mat.Qty))
            FormatEngine.AddData(IIf(IsDBNull(mat.Priority), "11", mat.Priority))
            FormatEngine.AddData(IIf(IsDBNull(mat.ScrapCutDistFromPartY), "00.00", mat.ScrapCutDistFromPartY))
            FormatEngine.AddData(IIf(IsDBNull(mat.ScrapCutDefinition), "0", mat.ScrapCutDefinition))
            FormatEngine.AddData(IIf(IsDBNull(mat.MinDropOffY), "00.00", mat.MinDropOffY))
            FormatEngine.AddData(IIf(IsDBNull(mat.SKOffsetDistance), "00.00", mat.SKOffsetDistance))
            FormatEngine.AddData(IIf(IsDBNull(mat.SKXSpacingReal), "00.00", mat.SKXSpacingReal))
            FormatEngine.AddData(IIf(IsDBNull(mat.SKYSpacingReal), "00.00", mat.SKYSpacingReal))
            ' The spacing and enable flags are written as 1/0 rather than ON/OFF.
            FormatEngine.AddData(IIf(mat.SKEqualSpacing = True, "1", "0"))
            FormatEngine.AddData(IIf(IsDBNull(mat.SKXSpacingEQ), "0", mat.SKXSpacingEQ))
            FormatEngine.AddData(IIf(IsDBNull(mat.SKYSpacingEQ), "0", mat.SKYSpacingEQ))
            FormatEngine.AddData(IIf(mat.SKEnable = True, "1", "0"))
            FormatEngine.AddData(IIf(IsDBNull(mat.scrap_overcut), "0", mat.scrap_overcut))
            ' Unlike the 1/0 flags, the stored value itself is passed to AddData here, with "0"
            ' only for DBNull.
            FormatEngine.AddData(IIf(IsDBNull(mat.InventoryToDiffMat), "0", mat.InventoryToDiffMat))
            ' These fields test for both DBNull and Nothing, so either missing form becomes "0".
            ' Or does not short-circuit, but both tests accept any value.
            FormatEngine.AddData(IIf(IsDBNull(mat.InventoryScrapDiffMat) Or IsNothing(mat.InventoryScrapDiffMat), "0", mat.InventoryScrapDiffMat))
            FormatEngine.AddData(IIf(IsDBNull(mat.MaterialGUID) Or IsNothing(mat.MaterialGUID), "0", mat.MaterialGUID))
            FormatEngine.AddData(IIf(IsDBNull(mat.InventoryToDiffMat_SwapAxis), "0", mat.InventoryToDiffMat_SwapAxis))
            FormatEngine.AddData(IIf(IsDBNull(mat.TwoSidedMaterial) Or IsNothing(mat.TwoSidedMaterial), "0", mat.TwoSidedMaterial))
            FormatEngine.AddData(IIf(IsDBNull(mat.SecondSideMaterial) Or IsNothing(mat.SecondSideMaterial), "0", mat.SecondSideMaterial))
            FormatEngine.AddData(IIf(mat.VeneerMatch = True, "1", "0"))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute6, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute7, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute8, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute9, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute10, bsGlobals.nVarType.nString, Nothing))
            ' YieldThreshold is checked only for Nothing, so a DBNull value reaches AddData as is.
            FormatEngine.AddData(IIf(IsNothing(mat.YieldThreshold), "0", mat.YieldThreshold))
            FormatEngine.AddData(IIf(mat.OverSizeScrapSplit = True, "1", "0"))
            ' The size and split limits default to "0.0000" when they are DBNull or Nothing.
            FormatEngine.AddData(IIf(IsDBNull(mat.MaxX) Or IsNothing(mat.MaxX), "0.0000", mat.MaxX))
            FormatEngine.AddData(IIf(IsDBNull(mat.MaxY) Or IsNothing(mat.MaxY), "0.0000", mat.MaxY))
            FormatEngine.AddData(IIf(IsDBNull(mat.MinXSplit) Or IsNothing(mat.MinXSplit), "0.0000", mat.MinXSplit))
            FormatEngine.AddData(IIf(IsDBNull(mat.MinYSplit) Or IsNothing(mat.MinYSplit), "0.0000", mat.MinYSplit))

            ' Closes this material's record before the next iteration starts a new one.
            FormatEngine.EndList()

        Next

    End Sub

    ''' <summary>
    ''' The setter replaces the list reference. Assigning Nothing makes a later Format throw as soon
    ''' as it enumerates.
    ''' </summary>
    Public Property MaterialList As List(Of MaterialDTO)
        Get
            Return _materialList
        End Get
        Set(value As List(Of MaterialDTO))
            _materialList = value
        End Set
    End Property

    Public Property PartMaterialList As List(Of MaterialDTO)
        Get
            Return _partMaterialList
        End Get
        Set(value As List(Of MaterialDTO))
            _partMaterialList = value
        End Set
    End Property

End Class

''' <summary>
''' A shorter record variant: the fields come in a different order, and each material's nest value
''' is looked up in cncNestDictionary.
''' </summary>
<Serializable>
Public Class MaterialListParamsPre
    Implements IFormattable
    ''' <summary>
    ''' Maps a material code to the value written as the record's seventh field. The caller fills it
    ''' before Format, keyed by MatCode exactly as stored, because the lookup below does not trim.
    ''' </summary>
    Public cncNestDictionary As New Dictionary(Of String, String)
    Private _materialList As New List(Of MaterialDTO)

    ''' <summary>
    ''' Same loop shape as MaterialListParams.Format but with 30 values per material. XDim comes
    ''' before YDim, and the description follows the handling code and a constant.
    ''' </summary>
    Public Sub Format(ByVal FormatEngine As IFormatter) Implements IFormattable.Format

        For Each mat In MaterialList
            FormatEngine.StartList()
#Disable Warning BC42016 ' Conversion from 'Boolean?' to 'Boolean' is not allowed. Use the '.Value' property or the 'If' operator to explicitly convert a nullable value to its underlying value type.
            ' Same combined inventory flag as in MaterialListParams, with the same handling of
            ' flags that hold no value.
            Dim entireMaterialFlag As Boolean = False
            If mat.InventoryToDiffMat = True Or mat.InventoryScrap = True Then
                entireMaterialFlag = True
            End If
#Enable Warning BC42016 ' Conversion from 'Boolean?' to 'Boolean' is not allowed. Use the '.Value' property or the 'If' operator to explicitly convert a nullable value to its underlying value type.
            FormatEngine.AddData(mat.MatCode.Trim)
            FormatEngine.AddData(NullCheck.CheckNull(mat.XDim, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.YDim, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.BridgeWidth, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.LEdgeAllowance, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(IIf(mat.CutScrap = True, NullCheck.CheckNull(mat.MinDropOff, bsGlobals.nVarType.nString, Nothing), "99999")) '2900
            ' The Dictionary indexer throws KeyNotFoundException for a MatCode that has no entry,
            ' which stops the whole Format. The key is the untrimmed code, while the first field
            ' holds the trimmed one.
            FormatEngine.AddData(cncNestDictionary(mat.MatCode).ToString) '1001
            FormatEngine.AddData(NullCheck.CheckNull(mat.MaterialHandlingCode, bsGlobals.nVarType.nString, Nothing))
            ' The constant "1" is written here for every material.
            FormatEngine.AddData("1")
            FormatEngine.AddData(NullCheck.CheckNull(mat.MatDesc, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.REdgeAllowance, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.TEdgeAllowance, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.BEdgeAllowance, bsGlobals.nVarType.nString, Nothing)) '8
            FormatEngine.AddData(IIf(NullCheck.CheckNull(mat.CutScrap, bsGlobals.nVarType.nBoolean, Nothing) = True, "ON", "OFF")) ''69
            FormatEngine.AddData(IIf(NullCheck.CheckNull(entireMaterialFlag, bsGlobals.nVarType.nBoolean, Nothing) = True, "ON", "OFF")) ''70
            FormatEngine.AddData(IIf(mat.UseScrap = True, "ON", "OFF")) ''51
            FormatEngine.AddData(NullCheck.CheckNull(mat.ScrapCutDistFromPart, bsGlobals.nVarType.nString, Nothing)) ''64
            FormatEngine.AddData(IIf(NullCheck.CheckNull(mat.Z0IsTop, bsGlobals.nVarType.nBoolean, Nothing) = True, "ON", "OFF")) '' 2120
            FormatEngine.AddData(IIf(IsDBNull(mat.Cost), "0.00", mat.Cost)) '' 142
            FormatEngine.AddData(IIf(IsDBNull(mat.NestType), "0", mat.NestType)) ''1
            FormatEngine.AddData(IIf(IsDBNull(mat.IrEdgeAllowance), "0.125", mat.IrEdgeAllowance))
            FormatEngine.AddData(IIf(IsDBNull(mat.JobsPerCart), "100", mat.JobsPerCart))
            FormatEngine.AddData(IIf(IsDBNull(mat.OpenCartThreshold), "95", mat.OpenCartThreshold))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute1, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute2, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute3, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute4, bsGlobals.nVarType.nString, Nothing))
            FormatEngine.AddData(NullCheck.CheckNull(mat.Attribute5, bsGlobals.nVarType.nString, Nothing))
            ' Quantity and priority come last in this layout, with the same DBNull defaults as in
            ' the full record.
            FormatEngine.AddData(IIf(IsDBNull(mat.Qty), "9999", mat.Qty)) '' 91050
            FormatEngine.AddData(IIf(IsDBNull(mat.Priority), "11", mat.Priority)) '' 91051
            'set to mark end of material and start of next material
            FormatEngine.EndList()
        Next
    End Sub

    ''' <summary>
    ''' Replaced by reference; Format enumerates whatever list is current, so a Nothing list makes
    ''' it throw.
    ''' </summary>
    Public Property MaterialList As List(Of MaterialDTO)
        Get
            Return _materialList
        End Get
        Set(value As List(Of MaterialDTO))
            _materialList = value
        End Set
    End Property

End Class

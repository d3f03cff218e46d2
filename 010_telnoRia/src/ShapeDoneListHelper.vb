' Builds an in-memory list of shape-done records for a job's parts and answers status lookups from
' it by part GUID and material code. ProcessShapeDoneLayers must run first. It walks the job's
' parts, resolves each material code, derives the expected drawing path under the shape-done
' folder, and records a status through ProcessShapeDoneStatus. Assemblies are expanded into their
' member parts, and each member's names get a running counter suffix. dbData is the shared source
' for system settings, the job record and the part and material lookups.
Option Compare Text

''' <summary>
''' Plain record for one part and material. ShapeDoneStatus is 0 when CheckShapeDoneStatus did not
''' return 1, 2 when the companion .dat file's first line reads True, and 1 otherwise.
''' </summary>
Public Class ShapeDoneData
    Private mvarPartGUID As String
    Private mvarShapeDoneStatus As Short
    Private mvarShapeDoneFilename As String
    Private mvarNestedName As String
    Private mvarMatCode As String
    Public Property NestedName() As String
        Get
            NestedName = mvarNestedName
        End Get
        Set(ByVal value As String)
            mvarNestedName = value
        End Set
    End Property

    Public Property ShapeDoneFileName() As String
        Get
            ShapeDoneFileName = mvarShapeDoneFilename
        End Get
        Set(ByVal value As String)
            mvarShapeDoneFilename = value
        End Set
    End Property

    Public Property ShapeDoneStatus() As Short
        Get
            ShapeDoneStatus = mvarShapeDoneStatus
        End Get
        Set(ByVal value As Short)
            mvarShapeDoneStatus = value
        End Set
    End Property

    Public Property PartGUID() As String
        Get
            PartGUID = mvarPartGUID
        End Get
        Set(ByVal value As String)
            mvarPartGUID = value
        End Set
    End Property
    Public Property MatCode() As String
        Get
            MatCode = mvarMatCode
        End Get
        Set(ByVal value As String)
            mvarMatCode = value
        End Set
    End Property
End Class

Public Class ShapeDoneListHelper

    ''' <summary>
    ''' Filled only by ProcessShapeDoneStatus through appends and never cleared. Running
    ''' ProcessShapeDoneLayers twice therefore adds duplicates, and lookups return the first match.
    ''' </summary>
    Private ShapeDoneFileList As New List(Of ShapeDoneData)
    Private dbData As clsInterface

    Public Sub New(ByVal dbData As clsInterface)
        Me.dbData = dbData
    End Sub

    ''' <summary>
    ''' Returns 0 when shape-done is disabled. Otherwise it does a linear scan for the first entry
    ''' whose GUID and material code both match, case-insensitively under Option Compare Text. With
    ''' no match, or after a swallowed exception, the function ends without a Return and yields the
    ''' Short default of 0.
    ''' </summary>
    Public Function GetShapeDoneStatus(PartGUID As String, MatCode As String) As Short
        Try
            If dbData.SysDef.ShapeDone = False Then Return 0
            For pntr As Integer = 0 To ShapeDoneFileList.Count - 1
                If ShapeDoneFileList.Item(pntr).PartGUID = PartGUID And ShapeDoneFileList.Item(pntr).MatCode = MatCode Then
                    Return ShapeDoneFileList.Item(pntr).ShapeDoneStatus
                End If
            Next
        Catch ex As Exception

        End Try
    End Function

    Public Sub ProcessShapeDoneLayers(ByVal psJobGUID As String)
        Dim sShapeDoneFile, sShapeDoneFolder, sANestPartsLocation, sWMFFolder As String
        Dim vShapeDoneFileInfo As String()
        Dim vAnestPartName As String
        vAnestPartName = ""
        sShapeDoneFile = ""
        sShapeDoneFolder = ""
        sANestPartsLocation = ""
        sWMFFolder = ""
        ' The folder is the configured shape-done folder plus the primary drawing's name without
        ' extension. For example, "Kitchen.dwg" gives "ShapeDoneFolder\Kitchen". The folder is
        ' created if it is missing.
        sShapeDoneFolder = dbData.SysDef.ShapeDoneFolder & "\" & System.IO.Path.GetFileNameWithoutExtension(dbData.Container_JobRecord.PrimaryDrawing)
        If My.Computer.FileSystem.DirectoryExists(sShapeDoneFolder) = False Then
            My.Computer.FileSystem.CreateDirectory(sShapeDoneFolder)
        End If
        ' When the registry value is absent the default "" is used, so the result is just
        ' "\parts".
        sANestPartsLocation = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM", "ANESTLOC", "") & "\parts"
        ' laMatID caches the last resolved material, so a lookup happens only when MaterialID
        ' changes; -1 forces the first lookup. If a lookup fails, sMatCode keeps the previous
        ' material's code.
        Dim laMatID As Long = -1, sMatCode As String = ""
        Dim matrec As Material

        Dim sortedParts As PartRecord_List = dbData.PartRecord_Function_GetAllPartsByJobGUID(psJobGUID)
        ' This cut-order sort is applied to dbData.Entity_List_PartRecord. The loop below walks
        ' sortedParts, which is always sorted by part number.
        If objCommonSettings.PartCutOrder = PartCutOrderEnum.MATERIAL Then
            dbData.Entity_List_PartRecord.SortMe(PartRecord_List.SortFields.PartMaterial)
        ElseIf objCommonSettings.PartCutOrder = PartCutOrderEnum.PART Then
            dbData.Entity_List_PartRecord.SortMe(PartRecord_List.SortFields.PartNum)
        Else
            dbData.Entity_List_PartRecord.SortMe(PartRecord_List.SortFields.PartNum)
        End If
        sortedParts.SortMe(PartRecord_List.SortFields.PartNum)
        ' Shared across all assemblies in the job and incremented for every member visited,
        ' including skipped ones, so suffixes stay unique job-wide.
        Dim counter As Integer
        For Each part In sortedParts
            If part.MaterialID <> laMatID Then
                matrec = dbData.Material_Function_GetEntity_Using_MaterialID(part.MaterialID)
                If matrec.ReturnStatus = True Then
                    sMatCode = matrec.MatCode.ToString.Trim
                    laMatID = matrec.MaterialID
                End If
            End If
            If dbData.SysDef.ShapeDone Then
                If dbData.Container_JobRecord.ShapeDone = True Then
                    Dim bProcessSCNShapeDone As Boolean = False
                    ' Non-SCN parts always qualify, while SCN parts qualify only when the
                    ' SHAPEDONEFORMACROS feature is available.
                    If part.PartType <> "SCN" Then bProcessSCNShapeDone = True Else If objCommonSettings.CheckIfFeatureIsAvailable(valtaVan.DeveloperFeatures.SHAPEDONEFORMACROS) Then bProcessSCNShapeDone = True
                    If part.ShapeDone = True And (bProcessSCNShapeDone = True) And part.Backside = 0 And part.ClusterName = "" Then
                        Dim SCNShapeDoneName As String = ""
                        ' For SCN parts the dimension hash name stands in for the part name, so
                        ' different dimension or variable sets map to different drawings.
                        If part.PartType = "SCN" Then SCNShapeDoneName = GetSCNShapeDoneName(part) Else SCNShapeDoneName = part.PassedPartName
                        If part.PartType = "SCN" Then
                            vShapeDoneFileInfo = GetShapeDoneFileInfo(SCNShapeDoneName, part.PassedPartName, sShapeDoneFolder, sANestPartsLocation, sWMFFolder, sMatCode).Split("|")
                        Else
                            vShapeDoneFileInfo = GetShapeDoneFileInfo(part.PartName, part.PassedPartName, sShapeDoneFolder, sANestPartsLocation, sWMFFolder, sMatCode).Split("|")
                        End If
                        ' The info string is split on "|". Index 0 is the drawing path and index 1
                        ' is the passed part's file name.
                        sShapeDoneFile = vShapeDoneFileInfo(0)
                        vAnestPartName = vShapeDoneFileInfo(1)
                        If objCommonSettings.CheckBooleanNull(part.IsAssembly) Then
                            ' Members are fetched by using the assembly GUID as the job GUID.
                            Dim assemblyParts As PartRecord_List = dbData.PartRecord_Function_GetAllPartsByJobGUID(part.AssemblyGUID)
                            If objCommonSettings.PartCutOrder = PartCutOrderEnum.MATERIAL Then
                                assemblyParts.SortMe(PartRecord_List.SortFields.PartMaterial)
                            ElseIf objCommonSettings.PartCutOrder = PartCutOrderEnum.PART Then
                                assemblyParts.SortMe(PartRecord_List.SortFields.PartNum)
                            Else
                                assemblyParts.SortMe(PartRecord_List.SortFields.PartNum)
                            End If
                            For Each assyPart In assemblyParts
                                counter += 1
                                Dim bProcessSCNShapeDone2 As Boolean = False
                                If assyPart.PartType = "SCN" Then
                                    If objCommonSettings.CheckIfFeatureIsAvailable(valtaVan.DeveloperFeatures.SHAPEDONEFORMACROS) Then bProcessSCNShapeDone2 = True
                                Else
                                    bProcessSCNShapeDone2 = True
                                End If
                                ' The parent's ShapeDone flag gates each member, and members are
                                ' excluded only when Backside is 2, unlike the parent's Backside =
                                ' 0 test.
                                If part.ShapeDone = True And (bProcessSCNShapeDone2 = True) And Not assyPart.Backside = 2 Then
                                    If assyPart.MaterialID <> laMatID Then
                                        Dim assyMat As Material = dbData.Material_Function_GetEntity_Using_MaterialID(assyPart.MaterialID)
                                        If assyMat.ReturnStatus = True Then
                                            sMatCode = assyMat.MatCode.ToString.Trim
                                            laMatID = assyMat.MaterialID
                                        End If
                                    End If
                                    vShapeDoneFileInfo = GetShapeDoneFileInfo(assyPart.PartName, assyPart.PassedPartName, sShapeDoneFolder, sANestPartsLocation, sWMFFolder, sMatCode).Split("|")
                                    sShapeDoneFile = vShapeDoneFileInfo(0)
                                    vAnestPartName = vShapeDoneFileInfo(1)
                                    ProcessShapeDoneStatus(assyPart.PartGUID, assyPart.PartName, assyPart.PassedPartName, sShapeDoneFile, sANestPartsLocation, vAnestPartName, True, counter, sMatCode)
                                End If

                            Next
                        Else
                            ProcessShapeDoneStatus(part.PartGUID, part.PartName, part.PassedPartName, sShapeDoneFile, sANestPartsLocation, vAnestPartName, False, counter, sMatCode)
                        End If
                    End If
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' The hash input is "Y&lt;y&gt;X&lt;x&gt;Z&lt;z&gt;" followed by each tag variable's name and
    ''' formula, in reverse list order. For example, Y 600, X 400 and Z 18 start as "Y600X400Z18".
    ''' The result is "&lt;name&gt;-&lt;hash&gt;.dwg". Changing the fields or their order changes
    ''' every name, and existing drawings would no longer match.
    ''' </summary>
    Private Function GetSCNShapeDoneName(ByVal psPart As PartRecord) As String
        Dim bUseDimensionHash As Boolean = True
        Dim sPartName As String = ""
        Dim vVars As TagVar_List

        Dim sHash As String = ""

        sPartName = psPart.PartName
        sPartName = System.IO.Path.GetFileNameWithoutExtension(sPartName)
        vVars = dbData.TagVar_Functions_GetTaggedVarsByPart(psPart.PartGUID)

        sHash = "Y" & psPart.YDim.Trim & "X" & psPart.XDim.Trim & "Z" & psPart.ZDim.Trim
        For Each tagvar In Enumerable.Reverse(Of TagVar)(vVars)
            sHash &= tagvar.VarName & tagvar.VarFormula
        Next

        If bUseDimensionHash Then
            sHash = objCommonSettings.ReturnHashOfString(sHash)
        End If

        Return sPartName & "-" & sHash & ".dwg"
    End Function

    ''' <summary>
    ''' Produces "&lt;folder&gt;\&lt;matcode&gt;\&lt;name without extension&gt;.dwg|&lt;passed file
    ''' name&gt;". For example, PartName "Door.mpr", material "OAK" and folder "SD\Kitchen" give
    ''' "SD\Kitchen\OAK\Door.dwg|…". The caller splits on "|", so a passed name containing "|" would
    ''' be cut short.
    ''' </summary>
    Private Function GetShapeDoneFileInfo(ByVal psPartName As String, ByVal psPassedPartName As String, ByVal psShapeDoneFolder As String, ByVal psAnestPartsLoc As String, ByVal psWMFFolder As String, psMatcode As String) As String
        Dim sSDFName As String = System.IO.Path.GetFileName(psPartName)
        sSDFName = objCommonSettings.StripExt(sSDFName) & ".dwg"
        sSDFName = sSDFName.Trim
        sSDFName = psMatcode & "\" & sSDFName
        sSDFName = psShapeDoneFolder & "\" & sSDFName

        Return sSDFName & "|" & System.IO.Path.GetFileName(psPassedPartName.Trim)

    End Function

    Private Sub ProcessShapeDoneStatus(ByVal psPartGUID As String, ByVal psPartName As String, ByVal psPassedPartName As String, ByVal psShapeDoneFile As String, ByVal psAnestPartsLoc As String, ByVal psAnestPartName As String, ByVal pbIsAssembly As Boolean, ByVal pintPartCntr As Integer, psMatCode As String)
        Dim sFullShapeDonePath As String, bDone As Boolean = False
        Dim iStatus As Integer = 0, objShapeDoneData As ShapeDoneData


        ' Assembly members get "_<counter>" appended to both names. For example, "Shelf" with
        ' counter 5 becomes "Shelf_5", so members with the same name do not collide.
        If objCommonSettings.CheckShapeDoneStatus(psPartName, psShapeDoneFile) = 1 Then
            'format part names if this is part of an assembly so we don't overwrite with other similarly named part
            If pbIsAssembly Then
                psAnestPartName = psAnestPartName & "_" & pintPartCntr
                psPassedPartName = psPassedPartName & "_" & pintPartCntr
            End If
            sFullShapeDonePath = psAnestPartsLoc & "\" & psPassedPartName.Trim

            Try
                ' The .dat file sits beside the drawing with the same base name. Its first line is
                ' parsed as a Boolean, and any read or parse failure leaves bDone False, which
                ' gives status 1.
                Using objReader As System.IO.StreamReader = New System.IO.StreamReader(System.IO.Path.GetDirectoryName(psShapeDoneFile) & "\" & System.IO.Path.GetFileNameWithoutExtension(psShapeDoneFile) & ".dat")
                    bDone = Convert.ToBoolean(objReader.ReadLine.ToString)
                End Using
            Catch ex As Exception

            End Try
            If bDone = True Then
                iStatus = 2
            Else
                iStatus = 1
            End If
        Else
            ' Status 0 paths get no assembly suffix.
            sFullShapeDonePath = psAnestPartsLoc & "\" & psPassedPartName.Trim
            iStatus = 0
        End If
        ' A new entry is appended on every call without checking for an existing one.
        objShapeDoneData = New ShapeDoneData
        objShapeDoneData.PartGUID = psPartGUID
        objShapeDoneData.ShapeDoneStatus = iStatus
        objShapeDoneData.ShapeDoneFileName = psShapeDoneFile
        objShapeDoneData.MatCode = psMatCode
        objShapeDoneData.NestedName = sFullShapeDonePath
        ShapeDoneFileList.Add(objShapeDoneData)
    End Sub

    ''' <summary>
    ''' Returns False when the name is already in the list and True otherwise, comparing
    ''' case-insensitively under Option Compare Text. It does not add anything.
    ''' </summary>
    Private Function AddShapeDoneFile(ByVal psShapeDoneFile As String) As Boolean
        AddShapeDoneFile = True
        For Each sfile In ShapeDoneFileList
            If sfile.ShapeDoneFileName = psShapeDoneFile Then
                Return False
            End If
        Next
    End Function

End Class

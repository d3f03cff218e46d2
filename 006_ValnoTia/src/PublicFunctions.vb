''' <summary>
''' Collects cut-list data for every visible solid body in the active Inventor document, and loads a
''' material-code table from a database. GetPartInfo clears the shared PartInfo collection. It then
''' walks the bodies of a single part, or passes control to AssemblyProcessAllOcc, which recurses
''' into sub-assemblies through processAllSubOcc. Each body becomes one PartData entry with a name,
''' stock number, material, thickness from GetPartThickness, grain angle from GetGrainDirection and
''' eight label values. objInvApp must be set before GetPartInfo runs, and ReadSCIMSettings should
''' run first because the flags it loads decide how names are built. GetZalrelioMatCodes separately
''' fills MatCodesTbl.
''' </summary>
Module PublicFunctions
#Region "Global Variables"
    Private m_InvDocName As String
    ''' <summary>
    ''' The running Inventor instance; every document read in this module starts from it, so a
    ''' caller must assign it before calling GetPartInfo or GetZalrelioMatCodes.
    ''' </summary>
    Private m_objInvApp As Inventor.Application
    Private m_MatCodesTbl As System.Data.DataTable
    Private m_ActiveDoc As Inventor.Document
    ''' <summary>
    ''' Holds the last assembly seen by the ActiveDoc setter; it is not cleared when a part document
    ''' becomes active.
    ''' </summary>
    Private m_AssemblyDocument As Inventor.AssemblyDocument
    Private m_IsAssembly As Boolean
    Private objDocCollection As Inventor.Documents
    ''' <summary>
    ''' Eight label properties of the active part document, refilled by GetCustomiProps; slot n
    ''' holds the property named Label(n+1), or Nothing when that property is absent.
    ''' </summary>
    Private invProperty(7) As Inventor.Property
    ''' <summary>
    ''' Same layout as invProperty, but filled by GetCustomiProp from the part document behind an
    ''' assembly occurrence.
    ''' </summary>
    Private invProperties(7) As Inventor.Property
    ''' <summary>
    ''' Results keyed by part name; the first entry for a name is stored under that key and later
    ''' entries with the same name are added without a key, so none is dropped.
    ''' </summary>
    Private m_PartInfo As New Collection
    ''' <summary>
    ''' Supplies DebugMode for dMsgBox and the active database name used to look up the connection
    ''' string.
    ''' </summary>
    Friend objCommonSettings As New scWCFCommonIntf.clsCommonSettings

    ''' <summary>
    ''' Loaded by ReadSCIMSettings: MultiBodyNames appends the body name to the part name for the
    ''' first body of a multi-body part, and SecondShift selects which user-defined property may
    ''' replace a part's name.
    ''' </summary>
    Private MultiBodyNames As Boolean = False
    Private MultiBodyMaterials As Boolean = False
    Private SecondShift As String = ""
    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"
    ''' <summary>
    ''' ReadSCIMSettings appends file names directly to this path, so the trailing backslash is
    ''' required.
    ''' </summary>
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"
#End Region
#Region "Global Properties"
    Private Property AssemblyDocument As Inventor.AssemblyDocument
        Get
            Return m_AssemblyDocument
        End Get
        Set(value As Inventor.AssemblyDocument)
            m_AssemblyDocument = value
        End Set
    End Property
    Private Property IsAssembly() As Boolean
        Get
            Return m_IsAssembly
        End Get
        Set(ByVal value As Boolean)
            m_IsAssembly = value
        End Set
    End Property
    Private Property ActiveDoc As Inventor.Document
        Get
            Return m_ActiveDoc
        End Get
        Set(ByVal value As Inventor.Document)
            m_ActiveDoc = value
            ' The document type decides IsAssembly, which GetPartInfo uses to pick the assembly
            ' walk or the single-part path; the value must be a real document because its
            ' DocumentType is read here.
            If m_ActiveDoc.DocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then
                ' AssemblyDocument changes only when an assembly is assigned; assigning a part
                ' leaves the previous assembly in place.
                AssemblyDocument = m_ActiveDoc
                IsAssembly = True
            Else
                IsAssembly = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Callers read the results here after GetPartInfo; each call clears and rebuilds it.
    ''' </summary>
    Public Property PartInfo As Collection
        Get
            Return m_PartInfo
        End Get
        Set(ByVal value As Collection)
            m_PartInfo = value
        End Set
    End Property
    ''' <summary>
    ''' After GetZalrelioMatCodes succeeds this table has its Thickness column typed as Double, so
    ''' it sorts numerically.
    ''' </summary>
    Public Property MatCodesTbl() As System.Data.DataTable
        Get
            Return m_MatCodesTbl
        End Get
        Set(ByVal value As System.Data.DataTable)
            m_MatCodesTbl = value
        End Set
    End Property
    Public Property InvDocName As String
        Get
            Return m_InvDocName
        End Get
        Set(ByVal value As String)
            m_InvDocName = value
        End Set
    End Property
    Public Property objInvApp() As Inventor.Application
        Get
            Return m_objInvApp
        End Get
        Set(ByVal value As Inventor.Application)
            m_objInvApp = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' One cut-list row per solid body. Thickness is in the document's default display length
    ''' units, GrainDirection is the angle in degrees converted to Integer, and Label holds eight
    ''' entries, indexed 0 to 7, from the Label1 to Label8 user properties, with an empty string for
    ''' any that is missing.
    ''' </summary>
    Public Structure PartData
        Public PartName As String
        Public Stock As String
        Public Material As String
        Public Thickness As Double
        Public GrainDirection As Integer
        Public Label() As String
    End Structure

    ''' <summary>
    ''' When ApplyingChanges is True, the body name is not appended on the single-part path or to
    ''' the first body of top-level assembly parts, so those entries carry the plain file name.
    ''' </summary>
    Public Sub GetPartInfo(Optional ByVal ApplyingChanges As Boolean = False)
        Dim PartName As String
        Dim FileName As String
        Dim PartStock As String = ""
        Dim fsFileInfo As System.IO.FileInfo
        Dim tmpPartData As PartData
        Dim htPartData As System.Collections.Hashtable
        Dim PosOfDot As Integer
        Dim PartDef As Inventor.PartComponentDefinition
        Dim ObjSurfBody As Inventor.SurfaceBody
        Dim dblThickness As Double
        Dim PartMaterial As String
        Dim GrainDirAngle As Double
        Dim PartCnt As Int32 = 0

        ' Setting ActiveDoc refreshes IsAssembly; PartInfo is cleared so repeated calls never
        ' accumulate entries from an earlier run.
        ActiveDoc = objInvApp.ActiveDocument
        objDocCollection = objInvApp.Documents
        PartInfo.Clear()

        If IsAssembly() Then
            ' PartCnt is passed by reference, so the count keeps growing through every level of
            ' recursion.
            AssemblyProcessAllOcc(PartCnt, ApplyingChanges)
        Else
            'Not an assembly file, just a single part file
            Dim objPartDocument As Inventor.PartDocument = ActiveDoc
            Dim PartCompDef As Inventor.ComponentDefinition = objPartDocument.ComponentDefinition
            ' A part with no bodies adds nothing to PartInfo.
            If PartCompDef.SurfaceBodies.Count > 0 Then
                PartDef = PartCompDef
                PartCnt = PartCnt + 1
                ' The name is the file name without its extension, cut at the last dot; for
                ' example C:\Parts\Shelf.ipt gives Shelf. The file name must contain a dot, or
                ' Substring receives -1.
                PartName = ActiveDoc.FullFileName
                FileName = System.IO.Path.GetFileName(PartName)
                PosOfDot = FileName.LastIndexOf(".")
                PartName = FileName.Substring(0, PosOfDot)
                FileName = PartName
                ' The stock number is read once and shared by every body of this part.
                PartStock = GetPartDocStock()

                ' Inventor collections are 1-based, so Item(1) is the first body.
                ObjSurfBody = PartCompDef.SurfaceBodies.Item(1)
                If ObjSurfBody.Faces.Count > 0 Then
                    tmpPartData = New PartData
                    ' A single-body part keeps the bare file name. For a multi-body part the first
                    ' body gets a suffix only when MultiBodyNames is on and changes are not being
                    ' applied; for example, Shelf with body Solid1 becomes Shelf-Solid1.
                    If PartCompDef.SurfaceBodies.Count > 1 Then
                        If MultiBodyNames And ApplyingChanges = False Then
                            PartName = FileName & "-" & ObjSurfBody.Name
                        Else
                            PartName = FileName
                        End If
                    End If
                    tmpPartData.PartName = PartName
                    tmpPartData.Stock = PartStock
                    ' The active document is passed so the thickness comes back in its display
                    ' length units.
                    dblThickness = GetPartThickness(ObjSurfBody, ActiveDoc)
                    tmpPartData.Thickness = dblThickness
                    GrainDirAngle = GetGrainDirection(PartDef, ObjSurfBody)
                    ' The Double angle is converted to the Integer field, so a value such as 44.6
                    ' is stored as 45.
                    tmpPartData.GrainDirection = GrainDirAngle
                    ' Must run before invProperty is read, since it replaces the array with
                    ' freshly looked-up properties of the active part.
                    GetCustomiProps()
                    ReDim tmpPartData.Label(7)
                    For intIndex As Integer = 0 To 7
                        ' A missing label leaves its slot Nothing, so reading Value throws and the
                        ' slot becomes an empty string.
                        Try
                            tmpPartData.Label(intIndex) = invProperty(intIndex).Value
                        Catch ex As Exception
                            tmpPartData.Label(intIndex) = ""
                        End Try
                    Next
                    ' The material comes from the part definition, so the extra bodies below reuse
                    ' this same value.
                    PartMaterial = PartDef.Material.Name
                    tmpPartData.Material = PartMaterial
                    ' A hidden first body is left out of PartInfo, but its stock and material
                    ' still feed the bodies processed below.
                    If ObjSurfBody.Visible Then
                        ' Collection keys must be unique, so a repeated name is added without a
                        ' key rather than raising an error.
                        If PartInfo.Contains(PartName) = False Then
                            PartInfo.Add(tmpPartData, PartName)
                        Else
                            PartInfo.Add(tmpPartData)
                        End If
                    End If

                    'Process other Solid Bodies in the part file - starts with body #2 - first one is handle above
                    Dim Cnt As Integer
                    ' Bodies 2 and up are handled here because the first body was recorded above.
                    If PartCompDef.SurfaceBodies.Count > 1 Then
                        For Cnt = 2 To PartCompDef.SurfaceBodies.Count
                            ObjSurfBody = PartCompDef.SurfaceBodies.Item(Cnt)
                            ' Hidden bodies and non-solid surface bodies are skipped and do not
                            ' add to PartCnt.
                            If ObjSurfBody.IsSolid = True And ObjSurfBody.Visible = True Then
                                PartCnt = PartCnt + 1
                                If MultiBodyNames And ApplyingChanges = False Then
                                    PartName = FileName & "-" & ObjSurfBody.Name
                                Else
                                    PartName = FileName
                                End If

                                dblThickness = GetPartThickness(ObjSurfBody, ActiveDoc)
                                ' GrainDirection is not computed for these extra bodies, so it
                                ' stays at its default of 0.
                                tmpPartData = New PartData

                                Dim invpartPropertySet As Inventor.PropertySet
                                Dim pname As String
                                ' In BAM mode a non-empty Mark user property replaces the computed
                                ' name, and in GW mode the Part Label property does; when the
                                ' property is empty or missing, the computed name is kept. On this
                                ' path the override reaches only bodies 2 and up.
                                If SecondShift.Trim.ToUpper = "BAM" Then
                                    'get part label from user defined properties
                                    invpartPropertySet = ActiveDoc.PropertySets.Item("Inventor User Defined Properties")

                                    Try
                                        pname = (invpartPropertySet.Item("Mark").Value)
                                    Catch ex As Exception
                                        pname = ""
                                    End Try
                                    If pname <> "" Then
                                        PartName = pname
                                    End If
                                ElseIf SecondShift.TrimEnd.ToUpper = "GW" Then
                                    invpartPropertySet = ActiveDoc.PropertySets.Item("Inventor User Defined Properties")

                                    Try
                                        pname = (invpartPropertySet.Item("Part Label").Value)
                                    Catch ex As Exception
                                        pname = ""
                                    End Try
                                    If pname <> "" Then
                                        PartName = pname
                                    End If
                                End If
                                tmpPartData.PartName = PartName
                                tmpPartData.Stock = PartStock
                                tmpPartData.Thickness = dblThickness
                                tmpPartData.Material = PartMaterial

                                ' Re-read for each body, although every body shares the active
                                ' document's labels.
                                GetCustomiProps()
                                ReDim tmpPartData.Label(7)
                                For intIndex As Integer = 0 To 7
                                    Try
                                        tmpPartData.Label(intIndex) = invProperty(intIndex).Value
                                    Catch ex As Exception
                                        tmpPartData.Label(intIndex) = ""
                                    End Try
                                Next
                                ' Same duplicate-name handling as for the first body.
                                If PartInfo.Contains(PartName) = False Then
                                    PartInfo.Add(tmpPartData, PartName)
                                Else
                                    PartInfo.Add(tmpPartData)
                                End If
                            End If

                        Next
                    End If
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Walks the top-level occurrences of the active assembly. Each visible leaf part occurrence
    ''' whose reference resolves becomes one entry per visible solid body, and sub-assemblies go to
    ''' processAllSubOcc. PartCnt is passed by reference, so the count spans the whole tree and
    ''' appears in the error message.
    ''' </summary>
    Private Sub AssemblyProcessAllOcc(ByRef PartCnt As Int32, Optional ByVal ApplyingChanges As Boolean = False)
        Dim PartName As String
        Dim FileName As String
        Dim ModelFileName As String
        Dim PartStock As String = ""
        Dim tmpPartData As PartData
        Dim PosOfDot As Integer
        Dim dblThickness As Double
        Dim PartMaterial As String
        Dim GrainDirAngle As Double
        Dim PartDef As Inventor.PartComponentDefinition
        Dim ObjSurfBody As Inventor.SurfaceBody
        Dim CustomiProp(7) As String

        Try
            Dim PartsCompDef As Inventor.ComponentDefinition
            Dim CompOcc As Inventor.ComponentOccurrence

            System.IO.Path.GetInvalidFileNameChars()
            ActiveDoc = objInvApp.ActiveDocument
            ' ActiveDoc is known to be an assembly here, because GetPartInfo takes this path only
            ' when IsAssembly is True.
            PartsCompDef = CType(ActiveDoc, Inventor.AssemblyDocument).ComponentDefinition
            ' The For Each already holds the assembly's Occurrences, so reusing PartsCompDef for a
            ' part's definition below does not change which occurrences the loop visits.
            For Each CompOcc In PartsCompDef.Occurrences
                ' Occurrences without a descriptor, hidden ones and those whose file cannot be
                ' found are skipped, along with everything beneath them.
                If IsNothing(CompOcc.ReferencedDocumentDescriptor) = False Then
                    If CompOcc.Visible = True Then
                        'ignore missing reference files
                        If CompOcc.ReferencedDocumentDescriptor.ReferenceMissing = False Then
                            ' An occurrence without sub-occurrences is handled as a part; one with
                            ' sub-occurrences is sent to processAllSubOcc only when its definition
                            ' is an assembly.
                            If CompOcc.SubOccurrences.Count = 0 Then
                                If CompOcc.DefinitionDocumentType = Inventor.DocumentTypeEnum.kPartDocumentObject Then
                                    PartsCompDef = CompOcc.Definition
                                    If PartsCompDef.SurfaceBodies.Count > 0 Then
                                        'part
                                        PartCnt = PartCnt + 1
                                        ' The entry name comes from the referenced file, not from
                                        ' the occurrence name, so several instances of one part
                                        ' produce entries with the same name.
                                        PartName = CompOcc.ReferencedDocumentDescriptor.ReferencedDocument.FullFileName
                                        ModelFileName = PartName
                                        FileName = System.IO.Path.GetFileName(PartName)
                                        PosOfDot = FileName.LastIndexOf(".")
                                        PartName = FileName.Substring(0, PosOfDot)
                                        FileName = PartName
                                        ' The stock number is read from the occurrence's own part
                                        ' document, not from the assembly.
                                        PartStock = GetOccStock(CompOcc)

                                        '*** Get all iProperties for part
                                        GetCustomiProp(CompOcc)
                                        For intIndex As Integer = 0 To 7
                                            Try
                                                CustomiProp(intIndex) = invProperties(intIndex).Value
                                            Catch ex As Exception
                                                CustomiProp(intIndex) = ""
                                            End Try
                                        Next
                                        ' In BAM mode a non-empty Mark property replaces the part
                                        ' name, and in GW mode a non-empty Part Label does; these
                                        ' are read from the occurrence's part document, not from
                                        ' the assembly.
                                        If SecondShift.Trim.ToUpper = "BAM" Then
                                            'get part label from user defined properties
                                            Dim invpartPropertySet As Inventor.PropertySet
                                            Dim pname As String
                                            invpartPropertySet = DirectCast(CompOcc.Definition.Document, Inventor.PartDocument).PropertySets.Item("Inventor User Defined Properties")

                                            Try
                                                pname = invpartPropertySet.Item("Mark").Value
                                            Catch ex As Exception
                                                pname = ""
                                            End Try
                                            If pname <> "" Then
                                                PartName = pname
                                            End If
                                        ElseIf SecondShift.TrimEnd.ToUpper = "GW" Then
                                            Dim invpartPropertySet As Inventor.PropertySet
                                            Dim pname As String
                                            invpartPropertySet = DirectCast(CompOcc.Definition.Document, Inventor.PartDocument).PropertySets.Item("Inventor User Defined Properties")

                                            Try
                                                pname = invpartPropertySet.Item("Part Label").Value
                                            Catch ex As Exception
                                                pname = ""
                                            End Try
                                            If pname <> "" Then
                                                PartName = pname
                                            End If
                                        End If

                                        ' FileName takes any override too, so body suffixes below
                                        ' build on it; for example, a Mark of A12 and a body named
                                        ' Solid2 give A12-Solid2.
                                        FileName = PartName
                                        '*** Get first Solid Body info
                                        ObjSurfBody = PartsCompDef.SurfaceBodies.Item(1)

                                        ' And binds tighter than Or, so this reads (has faces and
                                        ' visible) or (more than one body); a multi-body part is
                                        ' processed even when its first body is hidden or has no
                                        ' faces.
                                        If ObjSurfBody.Faces.Count > 0 And ObjSurfBody.Visible = True Or PartsCompDef.SurfaceBodies.Count > 1 Then
                                            tmpPartData = New PartData
                                            tmpPartData.PartName = PartName
                                            tmpPartData.Stock = PartStock
                                            ' The assembly document is passed, so thickness uses
                                            ' the assembly's display length units.
                                            dblThickness = GetPartThickness(ObjSurfBody, ActiveDoc)
                                            tmpPartData.Thickness = dblThickness
                                            ReDim tmpPartData.Label(7)
                                            For iIndex As Integer = 0 To 7
                                                tmpPartData.Label(iIndex) = CustomiProp(iIndex)
                                            Next
                                            PartDef = CompOcc.Definition
                                            GrainDirAngle = GetGrainDirection(PartDef, ObjSurfBody)
                                            tmpPartData.GrainDirection = GrainDirAngle
                                            ' For multi-body parts the first body's name is
                                            ' appended unless changes are being applied;
                                            ' MultiBodyNames is not consulted on this path.
                                            If PartDef.HasMultipleSolidBodies Then
                                                PartName = FileName
                                                If (PartDef.SurfaceBodies.Count > 1 And ApplyingChanges = False) Then 'here is where we add the body name
                                                    ObjSurfBody = PartDef.SurfaceBodies.Item(1)
                                                    PartName = FileName & "-" & ObjSurfBody.Name
                                                End If
                                                tmpPartData.PartName = PartName
                                            End If
                                            PartMaterial = PartDef.Material.Name
                                            tmpPartData.Material = PartMaterial
                                            ' The first body is recorded only when visible, but
                                            ' its stock, labels and material still carry over to
                                            ' the other bodies.
                                            If ObjSurfBody.Visible = True Then
                                                If PartInfo.Contains(PartName) = False Then
                                                    PartInfo.Add(tmpPartData, PartName)
                                                Else
                                                    PartInfo.Add(tmpPartData)
                                                End If
                                            End If
                                            'Process other Solid Bodies in the part file - starts with body #2 - first one is handle above
                                            Dim Cnt As Integer
                                            ' Every further visible solid body gets
                                            ' FileName-BodyName, whatever ApplyingChanges or
                                            ' MultiBodyNames say.
                                            If PartDef.HasMultipleSolidBodies Then
                                                For Cnt = 2 To PartDef.SurfaceBodies.Count
                                                    ObjSurfBody = PartDef.SurfaceBodies.Item(Cnt)
                                                    If ObjSurfBody.IsSolid = True And ObjSurfBody.Visible = True Then
                                                        PartCnt = PartCnt + 1
                                                        PartName = FileName & "-" & ObjSurfBody.Name
                                                        dblThickness = GetPartThickness(ObjSurfBody, ActiveDoc)
                                                        tmpPartData = New PartData
                                                        tmpPartData.PartName = PartName
                                                        tmpPartData.Stock = PartStock
                                                        tmpPartData.Thickness = dblThickness
                                                        ReDim tmpPartData.Label(7)
                                                        For iIndex As Integer = 0 To 7
                                                            tmpPartData.Label(iIndex) = CustomiProp(iIndex)
                                                        Next
                                                        tmpPartData.Material = PartMaterial
                                                        If PartInfo.Contains(PartName) = False Then
                                                            PartInfo.Add(tmpPartData, PartName)
                                                        Else
                                                            PartInfo.Add(tmpPartData)
                                                        End If
                                                    End If
                                                Next

                                            End If
                                        End If 'objhasSolidBodies
                                    End If 'definitionHasSolidBodies
                                End If 'document is partdocument
                            ElseIf CompOcc.DefinitionDocumentType = Inventor.DocumentTypeEnum.kAssemblyDocumentObject Then
                                ' ApplyingChanges is not passed on, so parts inside sub-assemblies
                                ' always get body-name suffixes.
                                processAllSubOcc(CompOcc, PartCnt)
                            End If 'hasSubOccurences
                        End If 'ReferencedDocumentDescriptor is DefinesMissing
                    End If 'IsVisible
                End If 'ReferencedDocumentDescriptor is Nothing
            Next
        Catch ex As Exception
            ' Any exception ends the walk; entries already added stay in PartInfo, and the message
            ' shows how many had been counted.
            MsgBox("AssemblyProcessAllOcc: - Part # " & PartCnt & " - " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Handles the children of an assembly occurrence the same way as the top level, recursing into
    ''' any child that has its own sub-occurrences. It takes no ApplyingChanges flag and applies no
    ''' Mark or Part Label override, so part names here are always file-based.
    ''' </summary>
    Private Sub processAllSubOcc(ByVal oCompOcc As Inventor.ComponentOccurrence, ByRef PartCnt As Int32)
        Dim PartName As String
        Dim FileName As String
        Dim ModelFileName As String
        Dim PartStock As String = ""
        Dim tmpPartData As PartData
        Dim PosOfDot As Integer
        Dim PartDef As Inventor.PartComponentDefinition
        Dim ObjSurfBody As Inventor.SurfaceBody
        Dim dblThickness As Double
        Dim PartMaterial As String
        Dim PartsCompDef As Inventor.ComponentDefinition
        Dim GrainDirAngle As Double
        Dim lblProps(7) As String
        Dim CompOcc As Inventor.ComponentOccurrence

        Try
            System.IO.Path.GetInvalidFileNameChars()
            For Each CompOcc In oCompOcc.SubOccurrences
                If IsNothing(CompOcc.ReferencedDocumentDescriptor) = False Then
                    ' The missing-reference check comes before the visibility check here, which is
                    ' the reverse of the order used for top-level occurrences.
                    If CompOcc.ReferencedDocumentDescriptor.ReferenceMissing = False Then
                        If CompOcc.Visible Then
                            ' Any child that has sub-occurrences is recursed into, whatever its
                            ' document type.
                            If CompOcc.SubOccurrences.Count = 0 Then
                                If CompOcc.DefinitionDocumentType = Inventor.DocumentTypeEnum.kPartDocumentObject Then
                                    PartsCompDef = CompOcc.Definition
                                    If PartsCompDef.SurfaceBodies.Count > 0 Then
                                        PartCnt = PartCnt + 1
                                        ' As at the top level, the name is the referenced file
                                        ' name with the text after its last dot removed.
                                        PartName = CompOcc.ReferencedDocumentDescriptor.ReferencedDocument.FullFileName
                                        ModelFileName = PartName
                                        FileName = System.IO.Path.GetFileName(PartName)
                                        PosOfDot = FileName.LastIndexOf(".")
                                        PartName = FileName.Substring(0, PosOfDot)
                                        FileName = PartName
                                        PartStock = GetOccStock(CompOcc)
                                        ' Labels are captured once into lblProps and copied into
                                        ' every body entry of this part.
                                        GetCustomiProp(CompOcc)
                                        For iIndex As Integer = 0 To 7
                                            Try
                                                lblProps(iIndex) = invProperties(iIndex).Value
                                            Catch ex As Exception
                                                lblProps(iIndex) = ""
                                            End Try
                                        Next
                                        FileName = PartName
                                        ObjSurfBody = PartsCompDef.SurfaceBodies.Item(1)

                                        ' Only the face count is checked here, so the first body
                                        ' is still stored below if it is visible; the top-level
                                        ' walk uses a wider test.
                                        If ObjSurfBody.Faces.Count > 0 Then
                                            tmpPartData = New PartData
                                            tmpPartData.PartName = PartName
                                            tmpPartData.Stock = PartStock
                                            dblThickness = GetPartThickness(ObjSurfBody, ActiveDoc)
                                            tmpPartData.Thickness = dblThickness
                                            ReDim tmpPartData.Label(7)
                                            For intIndex As Integer = 0 To 7
                                                tmpPartData.Label(intIndex) = lblProps(intIndex)
                                            Next
                                            PartDef = CompOcc.Definition
                                            GrainDirAngle = GetGrainDirection(PartDef, ObjSurfBody)
                                            tmpPartData.GrainDirection = GrainDirAngle
                                            ' For a multi-body part the first entry is always
                                            ' named FileName-BodyName; for example, Bracket with
                                            ' body Solid1 becomes Bracket-Solid1.
                                            If PartDef.HasMultipleSolidBodies Then 'Getting the name of the first solid in the part

                                                PartName = FileName
                                                If PartDef.SurfaceBodies.Count > 1 Then
                                                    ObjSurfBody = PartDef.SurfaceBodies.Item(1)
                                                    PartName = FileName & "-" & ObjSurfBody.Name
                                                End If
                                                tmpPartData.PartName = PartName
                                            End If
                                            PartMaterial = PartDef.Material.Name
                                            tmpPartData.Material = PartMaterial
                                            ' A hidden first body is skipped, but the remaining
                                            ' bodies are still processed below.
                                            If ObjSurfBody.Visible = True Then
                                                If PartInfo.Contains(PartName) = False Then
                                                    PartInfo.Add(tmpPartData, PartName)
                                                Else
                                                    PartInfo.Add(tmpPartData)
                                                End If
                                            End If

                                            'Process other Solid Bodies in the part file - starts with body #2 - first one is handle above
                                            Dim Cnt As Integer
                                            ' Remaining visible solid bodies each add one entry
                                            ' and one count.
                                            If PartDef.HasMultipleSolidBodies Then
                                                For Cnt = 2 To PartDef.SurfaceBodies.Count
                                                    ObjSurfBody = PartDef.SurfaceBodies.Item(Cnt)
                                                    If ObjSurfBody.IsSolid = True And ObjSurfBody.Visible = True Then
                                                        PartCnt = PartCnt + 1
                                                        PartName = FileName & "-" & ObjSurfBody.Name
                                                        tmpPartData = New PartData
                                                        tmpPartData.PartName = PartName
                                                        tmpPartData.Stock = PartStock
                                                        dblThickness = GetPartThickness(ObjSurfBody, ActiveDoc)
                                                        tmpPartData.Thickness = dblThickness
                                                        ReDim tmpPartData.Label(7)
                                                        For iIndex As Integer = 0 To 7
                                                            tmpPartData.Label(iIndex) = lblProps(iIndex)
                                                        Next
                                                        tmpPartData.Material = PartMaterial
                                                        If PartInfo.Contains(PartName) = False Then
                                                            PartInfo.Add(tmpPartData, PartName)
                                                        Else
                                                            PartInfo.Add(tmpPartData)
                                                        End If
                                                    End If
                                                Next

                                            End If
                                        End If 'objhasSolid

                                    End If 'definitionHasSolid
                                End If 'document is partDocument
                            Else
                                'Resursively process all sub occurences 
                                processAllSubOcc(CompOcc, PartCnt)
                            End If 'hasSubOccurences
                        End If 'IsVisible
                    End If 'ReferencedDocumentDescriptor is DefinesMissing
                End If 'ReferencedDocumentDescriptor is Nothing
            Next
        Catch ex As Exception
            ' An exception stops this level only; the caller's loop carries on with its next
            ' occurrence.
            MsgBox("processAllSubOcc: - Part # " & PartCnt & " - " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the grain angle in degrees, from 0 to 180, between the body's longest axis and the
    ''' longest line in the first grain-direction sketch block found in the part. It returns 0 when
    ''' no such block exists, when the block has no lines, when the sketch plane is not aligned with
    ''' an axis, or when the longest axis lies along the sketch normal.
    ''' </summary>
    Private Function GetGrainDirection(ByVal ObjPart As Inventor.PartComponentDefinition, ByVal SurfBody As Inventor.SurfaceBody) As Double
        Dim GDir As String = ""
        Dim SStartPoint As Inventor.Point2d
        Dim SEndPoint As Inventor.Point2d
        Dim px As Inventor.Point = Nothing
        Dim py As Inventor.Point = Nothing
        Dim ptStartModel As Inventor.Point = Nothing
        Dim ptEndModel As Inventor.Point = Nothing
        Dim tStr As String
        Dim Sks As Inventor.PlanarSketches
        Dim PlSk As Inventor.PlanarSketch
        Dim SkB As Inventor.SketchBlock
        Dim SksLns As Inventor.SketchLines
        Dim dblX, dblY, dblZ As Double
        Dim vecLongestAxis As Inventor.Vector = Nothing
        Dim VecFromSketch As Inventor.Vector
        Dim ptOrigin As Inventor.Point
        Dim ptDest As Inventor.Point
        ' Starting far below zero means the first line in the block always becomes the longest.
        Dim dblLength As Double = -999999999
        Dim blnMoved As Boolean = False
        Dim nAngle As Double = 0
        Dim matTransform As Inventor.Matrix2d = Nothing
        Dim skGrainDir As Inventor.PlanarSketch = Nothing
        Dim ptInSketch As Inventor.Point2d = Nothing
        Dim VectorX As Inventor.Vector2d = Nothing
        Dim VectorSketch As Inventor.Vector2d = Nothing
        Dim MainVecIn2D, SketchVecIn2D As Inventor.UnitVector2d
        Dim InvBodyRng As Inventor.Box

        ' The range box is aligned to the model axes, so its extents give the body's length along
        ' X, Y and Z.
        InvBodyRng = SurfBody.RangeBox
        ptOrigin = InvBodyRng.MinPoint
        ptDest = InvBodyRng.MaxPoint
        dblX = Math.Abs(ptDest.X - ptOrigin.X)
        dblY = Math.Abs(ptDest.Y - ptOrigin.Y)
        dblZ = Math.Abs(ptDest.Z - ptOrigin.Z)
        ' px is set to the origin and py is reused as a scratch point, first for the unit axis end
        ' and later for the sketch line's direction, so px.VectorTo(py) yields a direction vector.
        px = ptOrigin
        py = ptDest
        px.X = 0
        px.Y = 0
        px.Z = 0
        ' Picks the axis with the strictly longest extent as the reference direction. Example: a
        ' body of 60 x 2 x 40 gives dblX = 60, so vecLongestAxis is (1,0,0). When two extents tie for
        ' longest, the earlier of the tied axes in X, Y, Z order is used.
        If dblX >= dblY And dblX >= dblZ Then
            py.X = 1
            py.Y = 0
            py.Z = 0
            vecLongestAxis = px.VectorTo(py)
        ElseIf dblY >= dblX And dblY >= dblZ Then
            py.X = 0
            py.Y = 1
            py.Z = 0
            vecLongestAxis = px.VectorTo(py)
        ElseIf dblZ > dblX And dblZ > dblY Then
            py.X = 0
            py.Y = 0
            py.Z = 1
            vecLongestAxis = px.VectorTo(py)
        End If
        'Look for a Sketch with Solid-CIM Grain Direction Sub Name
        Dim FoundCimGrainDir As Boolean = False
        Sks = ObjPart.Sketches
        ' Every sketch is searched, and both loops stop at the first block whose name starts with
        ' the grain-direction prefix.
        For Each PlSk In Sks
            For Each SkB In PlSk.SketchBlocks
                tStr = SkB.Name
                If tStr <> Nothing Then  'found a sketch block
                    ' The prefix match ignores case and surrounding spaces.
                    If tStr.Trim.ToUpper.StartsWith("SOLID-CIM_GRAIN_DIR") Then
                        skGrainDir = PlSk
                        ' The owning sketch is renamed to a fixed name when it differs, which
                        ' changes the part document.
                        If skGrainDir.Name.Trim.ToUpper <> "SOLID-CIM GRAIN DIRECTION" Then
                            skGrainDir.Name = "Solid-CIM Grain Direction"
                        End If
                        'get grain orientation
                        Dim UnitV As Inventor.UnitVector
                        ' The sketch normal tells which model plane the sketch lies in; a normal
                        ' that is not within 0.0001 of an axis leaves GDir empty, so no case below
                        ' matches and the angle stays 0.
                        UnitV = skGrainDir.PlanarEntityGeometry.Normal
                        If Math.Abs(Math.Abs(UnitV.X) - 1.0F) < 0.0001 Then
                            GDir = "X"
                        ElseIf Math.Abs(Math.Abs(UnitV.Y) - 1.0F) < 0.0001 Then
                            GDir = "Y"
                        ElseIf Math.Abs(Math.Abs(UnitV.Z) - 1.0F) < 0.0001 Then
                            GDir = "Z"
                        End If
                        ' GetCoordinateSystem fills ptInSketch, VectorX and VectorSketch; the two
                        ' vectors are later reused as scratch 2D vectors for the angle.
                        matTransform = SkB.Transformation
                        matTransform.GetCoordinateSystem(ptInSketch, VectorX, VectorSketch)
                        SksLns = SkB.Definition.SketchLines

                        ' Only the longest line counts; its end points are moved by the block
                        ' transformation into sketch space, then mapped into model space.
                        For Each SkLine As Inventor.SketchLine In SksLns
                            SStartPoint = SkLine.StartSketchPoint.Geometry
                            SEndPoint = SkLine.EndSketchPoint.Geometry
                            If SStartPoint.DistanceTo(SEndPoint) > dblLength Then
                                dblLength = SStartPoint.DistanceTo(SEndPoint)
                                blnMoved = True
                                SStartPoint.TransformBy(matTransform)
                                SEndPoint.TransformBy(matTransform)
                                ptStartModel = skGrainDir.SketchToModelSpace(SStartPoint)
                                ptEndModel = skGrainDir.SketchToModelSpace(SEndPoint)

                            End If
                        Next
                        ' The search ends once a matching block is found, even if it has no lines,
                        ' in which case blnMoved stays False.
                        FoundCimGrainDir = True
                    End If
                End If
                If FoundCimGrainDir Then
                    Exit For
                End If
            Next
            If FoundCimGrainDir Then
                Exit For
            End If
        Next
        'If we located a sketch line we'll calculate the angle from the X,Y orientation
        If blnMoved Then
            ' Components smaller than 0.0001 are zeroed so drawing noise does not tilt the
            ' direction.
            py.X = ptEndModel.X - ptStartModel.X
            If Math.Abs(py.X) < 0.0001 Then
                py.X = 0
            End If
            py.Y = ptEndModel.Y - ptStartModel.Y
            If Math.Abs(py.Y) < 0.0001 Then
                py.Y = 0
            End If
            py.Z = ptEndModel.Z - ptStartModel.Z
            If Math.Abs(py.Z) < 0.0001 Then
                py.Z = 0
            End If
            VecFromSketch = px.VectorTo(py)
            ' Within the sketch plane, both directions are reduced to 2D, with the longest axis on
            ' the 2D X axis, and the angle between them is taken from the arc cosine of their unit
            ' dot product.
            Select Case GDir
                ' Sketch in the YZ plane: the longest axis must be Y or Z; if it is X, the normal,
                ' the angle stays 0.
                Case "X"
                    If Math.Abs(Math.Abs(vecLongestAxis.Y) - 1.0F) < 0.0001 Then
                        VectorX.X = vecLongestAxis.Y
                        VectorX.Y = 0
                        VectorSketch.X = VecFromSketch.Y
                        VectorSketch.Y = VecFromSketch.Z
                        MainVecIn2D = VectorX.AsUnitVector
                        SketchVecIn2D = VectorSketch.AsUnitVector
                        If Not MainVecIn2D.IsParallelTo(SketchVecIn2D, 0.0001) Then
                            ' Example: the longest axis maps to (1,0) and the line to (1,1)
                            ' normalized to (0.707,0.707); the dot product 0.707 gives acos 0.785
                            ' rad, which is 45 degrees.
                            nAngle = Math.Abs(Math.Acos(MainVecIn2D.DotProduct(SketchVecIn2D)) * (180 / Math.PI))
                        Else
                            nAngle = 0
                        End If
                    ElseIf Math.Abs(Math.Abs(vecLongestAxis.Z) - 1.0F) < 0.0001 Then
                        VectorX.X = vecLongestAxis.Z
                        VectorX.Y = 0
                        VectorSketch.X = VecFromSketch.Z
                        VectorSketch.Y = VecFromSketch.Y
                        MainVecIn2D = VectorX.AsUnitVector
                        SketchVecIn2D = VectorSketch.AsUnitVector
                        If Not MainVecIn2D.IsParallelTo(SketchVecIn2D, 0.0001) Then
                            nAngle = Math.Abs(Math.Acos(MainVecIn2D.DotProduct(SketchVecIn2D)) * (180 / Math.PI))
                        Else
                            nAngle = 0
                        End If
                    End If
                ' Sketch in the XZ plane: the longest axis must be X or Z for an angle to be
                ' computed.
                Case "Y"
                    If Math.Abs(Math.Abs(vecLongestAxis.X) - 1.0F) < 0.0001 Then
                        VectorX.X = vecLongestAxis.X
                        VectorX.Y = 0
                        VectorSketch.X = VecFromSketch.X
                        VectorSketch.Y = VecFromSketch.Z
                        MainVecIn2D = VectorX.AsUnitVector
                        SketchVecIn2D = VectorSketch.AsUnitVector
                        If Not MainVecIn2D.IsParallelTo(SketchVecIn2D, 0.0001) Then
                            nAngle = Math.Abs(Math.Acos(MainVecIn2D.DotProduct(SketchVecIn2D)) * (180 / Math.PI))
                        Else
                            nAngle = 0
                        End If
                    ElseIf Math.Abs(Math.Abs(vecLongestAxis.Z) - 1.0F) < 0.0001 Then
                        VectorX.X = vecLongestAxis.Z
                        VectorX.Y = 0
                        VectorSketch.X = VecFromSketch.Z
                        VectorSketch.Y = VecFromSketch.X
                        MainVecIn2D = VectorX.AsUnitVector
                        SketchVecIn2D = VectorSketch.AsUnitVector
                        If Not MainVecIn2D.IsParallelTo(SketchVecIn2D, 0.0001) Then
                            nAngle = Math.Abs(Math.Acos(MainVecIn2D.DotProduct(SketchVecIn2D)) * (180 / Math.PI))
                        Else
                            nAngle = 0
                        End If
                    End If
                ' Sketch in the XY plane: the longest axis must be X or Y; for example, axis X and
                ' a line along (0,1,0) give a dot product of 0, so the angle is 90.
                Case "Z"
                    If Math.Abs(Math.Abs(vecLongestAxis.X) - 1.0F) < 0.0001 Then
                        VectorX.X = vecLongestAxis.X
                        VectorX.Y = 0
                        VectorSketch.X = VecFromSketch.X
                        VectorSketch.Y = VecFromSketch.Y
                        MainVecIn2D = VectorX.AsUnitVector
                        SketchVecIn2D = VectorSketch.AsUnitVector
                        If Not MainVecIn2D.IsParallelTo(SketchVecIn2D, 0.0001) Then
                            nAngle = Math.Abs(Math.Acos(MainVecIn2D.DotProduct(SketchVecIn2D)) * (180 / Math.PI))
                        Else
                            nAngle = 0
                        End If
                    ElseIf Math.Abs(Math.Abs(vecLongestAxis.Y) - 1.0F) < 0.0001 Then
                        VectorX.X = vecLongestAxis.Y
                        VectorX.Y = 0
                        VectorSketch.X = VecFromSketch.Y
                        VectorSketch.Y = VecFromSketch.X
                        MainVecIn2D = VectorX.AsUnitVector
                        SketchVecIn2D = VectorSketch.AsUnitVector
                        If Not MainVecIn2D.IsParallelTo(SketchVecIn2D, 0.0001) Then
                            nAngle = Math.Abs(Math.Acos(MainVecIn2D.DotProduct(SketchVecIn2D)) * (180 / Math.PI))
                        Else
                            nAngle = 0
                        End If
                    End If
            End Select

        End If
        ' Stays 0 when no line was found or no branch above applied.
        Return nAngle

    End Function
    ''' <summary>
    ''' Fills invProperties from the part document behind an occurrence, which must be a part. The
    ''' array is replaced first, so labels from the previous part never carry over.
    ''' </summary>
    Private Sub GetCustomiProp(ByVal oCompOcc As Inventor.ComponentOccurrence)
        Dim objInvPartDoc As Inventor.PartDocument
        Dim objInvPartPropertySets As Inventor.PropertySets
        Dim objInvPartPropertySet As Inventor.PropertySet

        invProperties = New Inventor.Property(7) {}

        objInvPartDoc = oCompOcc.Definition.Document
        objInvPartPropertySets = objInvPartDoc.PropertySets
        objInvPartPropertySet = objInvPartPropertySets.Item("Inventor User Defined Properties")

        ' From here a missing LabelN leaves its slot Nothing, and the callers turn that into an
        ' empty string.
        On Error Resume Next 'go to the next iproperty if one fails
        invProperties(0) = objInvPartPropertySet.Item("Label1")
        invProperties(1) = objInvPartPropertySet.Item("Label2")
        invProperties(2) = objInvPartPropertySet.Item("Label3")
        invProperties(3) = objInvPartPropertySet.Item("Label4")
        invProperties(4) = objInvPartPropertySet.Item("Label5")
        invProperties(5) = objInvPartPropertySet.Item("Label6")
        invProperties(6) = objInvPartPropertySet.Item("Label7")
        invProperties(7) = objInvPartPropertySet.Item("Label8")
    End Sub
    ''' <summary>
    ''' Reads the Stock Number from the Design Tracking Properties set of the occurrence's part
    ''' document; any failure goes to the caller's Try block.
    ''' </summary>
    Private Function GetOccStock(ByVal oCompOcc As Inventor.ComponentOccurrence) As String
        Dim DefDoc As Inventor.PartDocument = oCompOcc.Definition.Document
        Return DefDoc.PropertySets.Item("Design Tracking Properties").Item("Stock Number").Value
    End Function
    ''' <summary>
    ''' Same lookup against the active document, used on the single-part path.
    ''' </summary>
    Private Function GetPartDocStock() As String
        Return ActiveDoc.PropertySets.Item("Design Tracking Properties").Item("Stock Number").Value
    End Function
    ''' <summary>
    ''' Fills invProperty from the active document, which must be a part document; the array is
    ''' replaced first and missing labels stay Nothing.
    ''' </summary>
    Private Sub GetCustomiProps()
        Dim taskString As String
        Dim objInvPartDoc As Inventor.PartDocument
        Dim objInvPartPropertySets As Inventor.PropertySets
        Dim objInvPartPropertySet As Inventor.PropertySet

        invProperty = New Inventor.Property(7) {}

        objInvPartDoc = ActiveDoc
        objInvPartPropertySets = objInvPartDoc.PropertySets
        objInvPartPropertySet = objInvPartPropertySets.Item("Inventor User Defined Properties")

        On Error Resume Next 'go to the next iproperty if one fails
        invProperty(0) = objInvPartPropertySet.Item("Label1")
        invProperty(1) = objInvPartPropertySet.Item("Label2")
        invProperty(2) = objInvPartPropertySet.Item("Label3")
        invProperty(3) = objInvPartPropertySet.Item("Label4")
        invProperty(4) = objInvPartPropertySet.Item("Label5")
        invProperty(5) = objInvPartPropertySet.Item("Label6")
        invProperty(6) = objInvPartPropertySet.Item("Label7")
        invProperty(7) = objInvPartPropertySet.Item("Label8")

    End Sub
    ''' <summary>
    ''' Returns the smallest of the body's three range-box extents, converted to the document's
    ''' default display length units.
    ''' </summary>
    Public Function GetPartThickness(ByVal surfBody As Inventor.SurfaceBody, ByVal ActiveDoc As Inventor.Document) As Double
        Dim PartThickness As Double = 0
        Dim uom As Inventor.UnitsOfMeasure = ActiveDoc.UnitsOfMeasure
        ' Range-box coordinates are in Inventor's internal units, centimeters, which is why the
        ' conversions start from kCentimeterLengthUnits.
        Dim rBox As Inventor.Box = surfBody.RangeBox
        Dim pt1 As Inventor.Point = rBox.MinPoint
        Dim pt2 As Inventor.Point = rBox.MaxPoint
        Dim X As Double = Math.Abs(pt2.X - pt1.X)
        Dim Y As Double = Math.Abs(pt2.Y - pt1.Y)
        Dim Z As Double = Math.Abs(pt2.Z - pt1.Z)
        X = uom.ConvertUnits(X, Inventor.UnitsTypeEnum.kCentimeterLengthUnits, Inventor.UnitsTypeEnum.kDefaultDisplayLengthUnits)
        Y = uom.ConvertUnits(Y, Inventor.UnitsTypeEnum.kCentimeterLengthUnits, Inventor.UnitsTypeEnum.kDefaultDisplayLengthUnits)
        Z = uom.ConvertUnits(Z, Inventor.UnitsTypeEnum.kCentimeterLengthUnits, Inventor.UnitsTypeEnum.kDefaultDisplayLengthUnits)
        ' Example: extents of 60, 40 and 2 cm in a millimeter document become 600, 400 and 20, and
        ' Z = 20 is returned.
        If Z < X And Z < Y Then
            PartThickness = Z
        ElseIf Y < Z And Y < X Then
            PartThickness = Y
        ElseIf X < Z And X < Y Then
            PartThickness = X
        Else
            PartThickness = Z
        End If
        Return PartThickness
    End Function


    ''' <summary>
    ''' Shows a marquee progress bar, runs the data retrieval on a worker thread and waits for it.
    ''' It then loads material codes through a stored procedure into MatCodesTbl, with Thickness
    ''' retyped as Double. Returns True on success, and False after showing a message when no data
    ''' object is returned or any step throws.
    ''' </summary>
    Public Function GetZalrelioMatCodes() As Boolean
        Dim ZalrelioMatCodesColl As Collection = New Collection
        Try
            Dim MatDs As System.Data.DataSet = New System.Data.DataSet
            Dim objDataAdapter As MySqlConnector.MySqlDataAdapter = New MySqlConnector.MySqlDataAdapter
            Dim DataTbls As System.Data.DataTableCollection
            Dim objDataTable As System.Data.DataTable = New System.Data.DataTable
            Dim connection As String = ""

            dMsgBox("Creating the Progess Bar")
            Dim progress As New frmProgressBar
            progress.PrgrsBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
            progress.PrgrsBar.MarqueeAnimationSpeed = 30
            progress.Show()
            progress.lblProgress.Text = "Getting Materials From Database"
            progress.Refresh()
            progress.PrgrsBar.Refresh()
            ' Lets Inventor paint the progress form before the wait starts.
            objInvApp.UserInterfaceManager.DoEvents()

            dMsgBox("Retrieving the data from Router-CIM database")
            Dim Data As GetData = New GetData

            'queries the Router-CIM database
            Dim thr As Threading.Thread = New System.Threading.Thread(AddressOf Data.RetrieveData)
            ' The retrieval runs on its own thread so this thread can keep pumping messages while
            ' it waits.
            thr.Start()

            dMsgBox("Waiting on data from Router-CIM database")
            'makes sure the data was retrieved before going to the next step
            Do Until Data.RetrievedData
                'lets the other threads run
                objInvApp.UserInterfaceManager.DoEvents()
            Loop
            dMsgBox("Retrieved the data from Router-CIM database")
            progress.Close()

            Dim ZalrelioData As telnoRia.clsInterface
            ZalrelioData = Data.ZALRELIOData
            ' A Nothing result is treated as a failed connection and ends the call with False.
            If Not ZalrelioData Is Nothing Then
                dMsgBox("Router-CIM database returned data")

                ZalrelioData.Material_Function_Get_All_Materials_ShortList(valtaVan.clsGlobalEnums.enumMatSortOrder.MatCode)

                ' Connect to SQL Server and load data into the DataTable.
                connection = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager\ConnectionStrings", objCommonSettings.CurrentlyActiveDatabase, "")
                objDataAdapter.SelectCommand = New MySqlConnector.MySqlCommand
                objDataAdapter.SelectCommand.Connection = New MySqlConnector.MySqlConnection(connection)
                With objDataAdapter.SelectCommand
                    .CommandText = "sp_Materials_SelectAllOrderByMatCode_Short"
                    .CommandType = CommandType.StoredProcedure
                End With
                ' Fill opens and closes the connection itself and stores the rows in a table named
                ' Materials.
                objDataAdapter.Fill(MatDs, "Materials")
                DataTbls = MatDs.Tables
                MatCodesTbl = DataTbls.Item(0)

                ' Clone copies only the schema, so the Thickness column's type can still be
                ' changed, which ADO.NET allows only before a column holds data.
                Dim newMatTbls As DataSet = MatDs.Clone
                'set the column type so sorting will work
                newMatTbls.Tables(0).Columns("Thickness").DataType = GetType(Double)

                dMsgBox("Creating Tables")
                For Each objDataRow As System.Data.DataRow In DataTbls.Item(0).Rows
                    ' Each row's values are copied into the retyped table and converted to Double
                    ' in the Thickness column.
                    newMatTbls.Tables(0).Rows.Add(objDataRow.ItemArray)
                Next

                ' Replaces the table assigned just above, so callers see only the Double-typed
                ' copy.
                MatCodesTbl = newMatTbls.Tables(0)
                objDataAdapter.Dispose()
                MatDs.Dispose()
            Else
                MsgBox("Unable to connect to Router-CIM Server")
                Return False
            End If
            Return True
        Catch ex As Exception
            MsgBox("Get Zalrelio Material Codes: " & ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Loads the multi-body flags and the SecondShift mode. An XML settings file takes priority
    ''' over the older text file, and built-in defaults apply when neither file exists.
    ''' </summary>
    Public Sub ReadSCIMSettings()
        Dim strSettingsFileLocation As String = AppSettingsFolder & "Settings.scim"
        Dim strSettingsFileLocationXML As String = AppSettingsFolder & "Settings.xml"

        Dim SCIM As New SCIMSettings
        Dim SerializeSettings As New SettingsSerializer

        ' When the XML file exists, its three values are used and the text file is not read.
        If IO.File.Exists(strSettingsFileLocationXML) Then
            'read XML Settings file
            SCIM = SerializeSettings.DeserializeConfiguration(strSettingsFileLocationXML)
            'then parse it
            MultiBodyNames = SCIM.MultiBodyNames
            MultiBodyMaterials = SCIM.MultiBodyMaterials
            ' SecondShift is set only from XML; otherwise it keeps its current value, an empty
            ' string unless set earlier.
            SecondShift = SCIM.SecondShift
        Else
            If IO.File.Exists(strSettingsFileLocation) Then
                ' Older format: a line starting with #MULTIBODY is followed by one line for
                ' MultiBodyNames and one for MultiBodyMaterials, each Yes to turn the flag on.
                Using projReader As New IO.StreamReader(strSettingsFileLocation)
                    Do Until projReader.EndOfStream = True
                        Dim strLine As String = projReader.ReadLine
                        If strLine.StartsWith("#MULTIBODY") Then
                            Dim strValue As String = projReader.ReadLine
                            ' Only an exact Yes turns a flag on; any other value leaves the flag
                            ' as it was.
                            If strValue = "Yes" Then
                                MultiBodyNames = True
                            End If
                            strValue = projReader.ReadLine
                            If strValue = "Yes" Then
                                MultiBodyMaterials = True
                            End If
                            Exit Do
                        Else
                            ' Each line before the marker resets both flags, so a file with no
                            ' marker leaves both False.
                            MultiBodyNames = False
                            MultiBodyMaterials = False
                        End If
                    Loop
                End Using
            Else
                ' Without any settings file, body names are appended by default.
                MultiBodyNames = True
                MultiBodyMaterials = False
            End If

        End If

    End Sub

#Region "Shared Subroutine"
    ''' <summary>
    ''' Shows the message only when DebugMode is on; otherwise the call does nothing.
    ''' </summary>
    Public Sub dMsgBox(ByVal psMsg As String)
        If objCommonSettings.DebugMode Then MsgBox(psMsg)
    End Sub
#End Region
End Module

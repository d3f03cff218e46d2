''' <summary>
''' Holds what is gathered for one job in memory: the output folder, the job record, nesting results
''' and summaries, code-file and setup data, scrap, materials, single-code and saw parts, and
''' tooling totals. Most list fields are created empty with the object, so callers can add to them
''' at once. The job record, nested job, materials and output folder start as Nothing until
''' assigned. Every property getter returns the stored instance itself, so adding to a returned list
''' changes this object, while a setter swaps the whole instance. Nested classes carry per-tool
''' movement totals, setup and sheet tools, code-file details and scrap records.
''' </summary>
Public Class JobData

    ''' <summary>
    ''' Starts as Nothing and only changes through OutputFolder; nothing in this class checks or
    ''' normalises the value given to it.
    ''' </summary>
    Private _outputFolder As String
    ''' <summary>
    ''' These collections are built with the object, so SymList, SumList, CodeFileList,
    ''' SetupDataList, ScrapList, ScrapDictionary, CodeSingleParts and SawParts never return Nothing
    ''' unless a caller assigns Nothing through a setter.
    ''' </summary>
    Private _symList As New List(Of GeometricInsertionResults)
    Private _sumList As New List(Of NestingSummaryReport)
    Private _codeFileList As New List(Of CodeFileData)
    Private _setupDataList As New List(Of SetupData)
    Private _scrapList As New List(Of ScrapData)
    ''' <summary>
    ''' Maps a string key to its own list of scrap records and is a separate collection from
    ''' _scrapList, so adding a record to one does not add it to the other; a key must be given a
    ''' list before records can be appended under it, since reading a missing key through the
    ''' indexer throws KeyNotFoundException.
    ''' </summary>
    Private _scrapDictionary As New Dictionary(Of String, List(Of ScrapData))
    ''' <summary>
    ''' _nestedJobResults, _jobMaterials and _JobRecord have no initializer and stay Nothing until
    ''' their setters run, so code reading them must allow for Nothing.
    ''' </summary>
    Private _nestedJobResults As NestedJob
    Private _jobMaterials As List(Of Material)
    ''' <summary>
    ''' Created with the job, so its totals start at zero and its tool list is empty; replacing it
    ''' through ToolingData discards whatever totals were accumulated in the previous instance.
    ''' </summary>
    Private _ToolingData As New ToolSummaryData
    Private _JobRecord As JobRecord
    Private _codeSingleParts As New List(Of CodeSinglePartRecord)
    Private _PartList As List(Of PartRecord)
    Private _SawParts As New List(Of PartRecord)


    ''' <summary>
    ''' All properties here store and return references without copying, so two callers holding the
    ''' same list or record see each other's changes.
    ''' </summary>
    Public Property OutputFolder() As String
        Get
            Return _outputFolder
        End Get
        Set(ByVal value As String)
            _outputFolder = value
        End Set
    End Property

    Public Property CodeSingleParts() As List(Of CodeSinglePartRecord)
        Get
            Return _codeSingleParts
        End Get
        Set(ByVal value As List(Of CodeSinglePartRecord))
            _codeSingleParts = value
        End Set
    End Property

    Public Property SawParts() As List(Of PartRecord)
        Get
            Return _SawParts
        End Get
        Set(ByVal value As List(Of PartRecord))
            _SawParts = value
        End Set
    End Property

    Public Property JobRecord() As JobRecord
        Get
            Return _JobRecord
        End Get
        Set(ByVal value As JobRecord)
            _JobRecord = value
        End Set
    End Property

    Public Property SymList() As List(Of GeometricInsertionResults)
        Get
            Return _symList
        End Get
        Set(ByVal value As List(Of GeometricInsertionResults))
            _symList = value
        End Set
    End Property

    Public Property SumList() As List(Of NestingSummaryReport)
        Get
            Return _sumList
        End Get
        Set(ByVal value As List(Of NestingSummaryReport))
            _sumList = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning a new dictionary replaces every keyed scrap list at once, while ScrapList is left
    ''' as it was, so the keyed and flat scrap collections can hold different records after such a
    ''' swap.
    ''' </summary>
    Public Property ScrapDictionary() As Dictionary(Of String, List(Of ScrapData))
        Get
            Return _scrapDictionary
        End Get
        Set(ByVal value As Dictionary(Of String, List(Of ScrapData)))
            _scrapDictionary = value
        End Set
    End Property

    Public Property ScrapList() As List(Of ScrapData)
        Get
            Return _scrapList
        End Get
        Set(ByVal value As List(Of ScrapData))
            _scrapList = value
        End Set
    End Property

    Public Property CodeFileList() As List(Of CodeFileData)
        Get
            Return _codeFileList
        End Get
        Set(ByVal value As List(Of CodeFileData))
            _codeFileList = value
        End Set
    End Property

    Public Property SetupDataList() As List(Of SetupData)
        Get
            Return _setupDataList
        End Get
        Set(ByVal value As List(Of SetupData))
            _setupDataList = value
        End Set
    End Property


    ''' <summary>
    ''' Returns Nothing until a nested job has been assigned; no default instance is created.
    ''' </summary>
    Public Property NestedJobResults() As NestedJob
        Get
            Return _nestedJobResults
        End Get
        Set(ByVal value As NestedJob)
            _nestedJobResults = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike most lists in this class, this one has no initial instance, so a caller must assign a
    ''' list before adding materials through this property.
    ''' </summary>
    Public Property JobMaterials() As List(Of Material)
        Get
            Return _jobMaterials
        End Get
        Set(ByVal value As List(Of Material))
            _jobMaterials = value
        End Set
    End Property


    Public Property ToolingData() As ToolSummaryData
        Get
            Return _ToolingData
        End Get
        Set(ByVal value As ToolSummaryData)
            _ToolingData = value
        End Set
    End Property

    ''' <summary>
    ''' Job-wide tooling figures: a list with one ToolMovementData per entry, plus running totals
    ''' across all tools. The totals are plain fields with no link to ToolList, so whoever fills the
    ''' list must also update them; nothing here recomputes them from the list.
    ''' </summary>
    Public Class ToolSummaryData

        Private _ToolList As New List(Of ToolMovementData)
        ''' <summary>
        ''' Every total starts at zero, so a job with no tools reports 0 for distance, minutes,
        ''' seconds and entries rather than Nothing.
        ''' </summary>
        Private _AllToolsTotalDistance As Double = 0.0
        Private _AllToolsTotalMins As Double = 0.0
        ''' <summary>
        ''' Minutes and seconds are two independent fields; nothing here converts one into the other
        ''' or keeps them consistent.
        ''' </summary>
        Private _AllToolsTotalSecs As Double = 0.0
        Private _AllToolsTotalEntries As Integer = 0

        ''' <summary>
        ''' Kept apart from _AllToolsTotalDistance, and neither value is derived from the other in
        ''' this class.
        ''' </summary>
        Private _CuttingToolsTotalDistance As Double = 0.0


        Public Property ToolList() As List(Of ToolMovementData)
            Get
                Return _ToolList
            End Get
            Set(ByVal value As List(Of ToolMovementData))
                _ToolList = value
            End Set
        End Property

        Public Property CuttingToolsTotalDistance() As Double
            Get
                Return _CuttingToolsTotalDistance
            End Get
            Set(ByVal value As Double)
                _CuttingToolsTotalDistance = value
            End Set
        End Property

        Public Property AllToolsTotalDistance() As Double
            Get
                Return _AllToolsTotalDistance
            End Get
            Set(ByVal value As Double)
                _AllToolsTotalDistance = value
            End Set
        End Property

        Public Property AllToolsTotalMins() As Double
            Get
                Return _AllToolsTotalMins
            End Get
            Set(ByVal value As Double)
                _AllToolsTotalMins = value
            End Set
        End Property

        Public Property AllToolsTotalSecs() As Double
            Get
                Return _AllToolsTotalSecs
            End Get
            Set(ByVal value As Double)
                _AllToolsTotalSecs = value
            End Set
        End Property


        Public Property AllToolsTotalEntries() As Integer
            Get
                Return _AllToolsTotalEntries
            End Get
            Set(ByVal value As Integer)
                _AllToolsTotalEntries = value
            End Set
        End Property


        ''' <summary>
        ''' Totals for a single tool in four groups, each with distance, minutes, seconds and an
        ''' entry count: the tool overall, cutting, positioning and tool-change moves. The overall
        ''' group is not computed here from the other three; each group holds only what callers
        ''' write into it.
        ''' </summary>
        Public Class ToolMovementData
            ''' <summary>
            ''' Each total is an Object holding a boxed Double 0.0 behind a Double property, so
            ''' every read converts the boxed value back to Double and every write boxes a new
            ''' Double.
            ''' </summary>
            Private _toolTotalDistance As Object = 0.0
            Private _toolTotalMins As Object = 0.0
            Private _toolTotalSecs As Object = 0.0
            ''' <summary>
            ''' Entry counts are held and exposed as Double like the other totals, so a count of
            ''' three reads back as 3.0 rather than an Integer.
            ''' </summary>
            Private _toolTotalEntries As Object = 0.0

            Private _CuttingTotalDistance As Object = 0.0
            Private _CuttingTotalMins As Object = 0.0
            Private _CuttingTotalSecs As Object = 0.0
            Private _CuttingTotalEntries As Object = 0.0

            Private _PositionTotalDistance As Object = 0.0
            Private _PositionTotalMins As Object = 0.0
            Private _PositionTotalSecs As Object = 0.0
            Private _PositionTotalEntries As Object = 0.0

            Private _toolChangeTotalDistance As Object = 0.0
            Private _toolChangeTotalMins As Object = 0.0
            Private _toolChangeTotalSecs As Object = 0.0
            Private _toolChangeTotalEntries As Object = 0.0

            ''' <summary>
            ''' Both are created with each instance, so a new ToolMovementData starts with an empty
            ''' three-way move breakdown and a default toolInfo ready to fill.
            ''' </summary>
            Private _toolInfo As New ToolResults.toolInfo
            Private _MovementSummary As New ToolOperationSummary


            ''' <summary>
            ''' Splits a tool's moves into three dictionaries, cutting at feed, positioning and tool
            ''' change, each mapping a string key to the MoveData gathered under it. The
            ''' dictionaries are public fields, so callers add and look up entries directly; adding
            ''' an existing key with Add throws ArgumentException.
            ''' </summary>
            Public Class ToolOperationSummary

                Public CuttingAtFeedMoves As New Dictionary(Of String, MoveData)
                Public PositionMoves As New Dictionary(Of String, MoveData)
                Public ToolChangeMoves As New Dictionary(Of String, MoveData)

                ''' <summary>
                ''' One bucket of moves holding speed, distance, minutes, seconds and an entry
                ''' count. Both the underscored fields and the properties are public, and each
                ''' property reads and writes its matching field.
                ''' </summary>
                Public Class MoveData
                    Public _Speed As Single
                    Public _Distance As Double
                    Public _Mins As Double
                    Public _Seconds As Double
                    Public _NumEntries As Integer

                    ''' <summary>
                    ''' The property is Single while _Mins is Double, so a value read through Mins
                    ''' is narrowed to Single; storing 1.23456789 in _Mins and reading Mins gives
                    ''' about 1.234568.
                    ''' </summary>
                    Public Property Mins() As Single
                        Get
                            Return _Mins
                        End Get
                        Set(ByVal value As Single)
                            _Mins = value
                        End Set
                    End Property
                    ''' <summary>
                    ''' Here the types run the other way: the property is Double but _Speed is
                    ''' Single, so a value set through Speed is kept only to Single precision.
                    ''' </summary>
                    Public Property Speed() As Double
                        Get
                            Return _Speed
                        End Get
                        Set(ByVal value As Double)
                            _Speed = value
                        End Set
                    End Property
                    Public Property Distance() As Double
                        Get
                            Return _Distance
                        End Get
                        Set(ByVal value As Double)
                            _Distance = value
                        End Set
                    End Property
                    Public Property Seconds() As Double
                        Get
                            Return _Seconds
                        End Get
                        Set(ByVal value As Double)
                            _Seconds = value
                        End Set
                    End Property

                    Public Property NumEntries() As Integer
                        Get
                            Return _NumEntries
                        End Get
                        Set(ByVal value As Integer)
                            _NumEntries = value
                        End Set
                    End Property
                End Class

            End Class

            Public Property toolTotalDistance() As Double
                Get
                    Return _toolTotalDistance
                End Get
                Set(ByVal value As Double)
                    _toolTotalDistance = value
                End Set
            End Property

            Public Property toolTotalMins() As Double
                Get
                    Return _toolTotalMins
                End Get
                Set(ByVal value As Double)
                    _toolTotalMins = value
                End Set
            End Property

            Public Property toolTotalSecs() As Double
                Get
                    Return _toolTotalSecs
                End Get
                Set(ByVal value As Double)
                    _toolTotalSecs = value
                End Set
            End Property

            Public Property toolTotalEntries() As Double
                Get
                    Return _toolTotalEntries
                End Get
                Set(ByVal value As Double)
                    _toolTotalEntries = value
                End Set
            End Property


            ''' <summary>
            ''' Cutting, positioning and tool-change groups below follow the same boxed-Object
            ''' pattern as the tool-wide totals and are filled independently of them.
            ''' </summary>
            Public Property CuttingTotalDistance() As Double
                Get
                    Return _CuttingTotalDistance
                End Get
                Set(ByVal value As Double)
                    _CuttingTotalDistance = value
                End Set
            End Property

            Public Property CuttingTotalMins() As Double
                Get
                    Return _CuttingTotalMins
                End Get
                Set(ByVal value As Double)
                    _CuttingTotalMins = value
                End Set
            End Property

            Public Property CuttingTotalSecs() As Double
                Get
                    Return _CuttingTotalSecs
                End Get
                Set(ByVal value As Double)
                    _CuttingTotalSecs = value
                End Set
            End Property

            Public Property CuttingTotalEntries() As Double
                Get
                    Return _CuttingTotalEntries
                End Get
                Set(ByVal value As Double)
                    _CuttingTotalEntries = value
                End Set
            End Property

            Public Property PositionTotalDistance() As Double
                Get
                    Return _PositionTotalDistance
                End Get
                Set(ByVal value As Double)
                    _PositionTotalDistance = value
                End Set
            End Property

            Public Property PositionTotalMins() As Double
                Get
                    Return _PositionTotalMins
                End Get
                Set(ByVal value As Double)
                    _PositionTotalMins = value
                End Set
            End Property

            Public Property PositionTotalSecs() As Double
                Get
                    Return _PositionTotalSecs
                End Get
                Set(ByVal value As Double)
                    _PositionTotalSecs = value
                End Set
            End Property

            Public Property PositionTotalEntries() As Double
                Get
                    Return _PositionTotalEntries
                End Get
                Set(ByVal value As Double)
                    _PositionTotalEntries = value
                End Set
            End Property


            Public Property ToolChangeTotalDistance() As Double
                Get
                    Return _toolChangeTotalDistance
                End Get
                Set(ByVal value As Double)
                    _toolChangeTotalDistance = value
                End Set
            End Property

            Public Property ToolChangeTotalMins() As Double
                Get
                    Return _toolChangeTotalMins
                End Get
                Set(ByVal value As Double)
                    _toolChangeTotalMins = value
                End Set
            End Property

            Public Property ToolChangeTotalSecs() As Double
                Get
                    Return _toolChangeTotalSecs
                End Get
                Set(ByVal value As Double)
                    _toolChangeTotalSecs = value
                End Set
            End Property

            Public Property ToolChangeTotalEntries() As Double
                Get
                    Return _toolChangeTotalEntries
                End Get
                Set(ByVal value As Double)
                    _toolChangeTotalEntries = value
                End Set
            End Property


            ''' <summary>
            ''' Setting this replaces the whole breakdown, dropping all three dictionaries of the
            ''' previous summary together.
            ''' </summary>
            Public Property MovementSummary() As ToolOperationSummary
                Get
                    Return _MovementSummary
                End Get
                Set(ByVal value As ToolOperationSummary)
                    _MovementSummary = value
                End Set
            End Property
            Public Property ToolInfo() As ToolResults.toolInfo
                Get
                    Return _toolInfo
                End Get
                Set(ByVal value As ToolResults.toolInfo)
                    _toolInfo = value
                End Set
            End Property


        End Class
    End Class

    ''' <summary>
    ''' Setup details: material code, code file name and extension, PRN file, drawing name, user, a
    ''' date-time text and a material cycle time, together with per-sheet tool lists and a
    ''' dictionary of tools keyed by an Integer.
    ''' </summary>
    Public Class SetupData

        Private _materialCode As String
        Private _codeFile As String
        Private _fileExtension As String
        Private _prn As String
        Private _drawingName As String
        Private _user As String
        ''' <summary>
        ''' The date-time is kept as text, so no parsing happens here; whatever format the caller
        ''' writes is exactly what is read back.
        ''' </summary>
        Private _dateTime As String
        Private _MaterialCycleTime As Single
        ''' <summary>
        ''' Created empty with each SetupData, so sheets can be appended without assigning a list
        ''' first.
        ''' </summary>
        Private _SheetList As New List(Of SheetData)

        ''' <summary>
        ''' A public field created empty; adding the same Integer key twice with Add throws
        ''' ArgumentException, while assigning through the indexer overwrites the earlier ToolData.
        ''' </summary>
        Public toolDictionary As New Dictionary(Of Integer, ToolData)

        Public Property MaterialCycleTime() As Single
            Get
                Return _MaterialCycleTime
            End Get
            Set(ByVal value As Single)
                _MaterialCycleTime = value
            End Set
        End Property


        Public Property MaterialCode() As String
            Get
                Return _materialCode
            End Get
            Set(ByVal value As String)
                _materialCode = value
            End Set
        End Property

        Public Property CodeFile() As String
            Get
                Return _codeFile
            End Get
            Set(ByVal value As String)
                _codeFile = value
            End Set
        End Property

        Public Property FileExtension() As String
            Get
                Return _fileExtension
            End Get
            Set(ByVal value As String)
                _fileExtension = value
            End Set
        End Property
        Public Property User() As String
            Get
                Return _user
            End Get
            Set(ByVal value As String)
                _user = value
            End Set
        End Property

        Public Property DrawingName() As String
            Get
                Return _drawingName
            End Get
            Set(ByVal value As String)
                _drawingName = value
            End Set
        End Property

        Public Property PRNFile() As String
            Get
                Return _prn
            End Get
            Set(ByVal value As String)
                _prn = value
            End Set
        End Property

        Public Property DateTime() As String
            Get
                Return _dateTime
            End Get
            Set(ByVal value As String)
                _dateTime = value
            End Set
        End Property

        Public Property SheetList() As List(Of SheetData)
            Get
                Return _SheetList
            End Get
            Set(ByVal value As List(Of SheetData))
                _SheetList = value
            End Set
        End Property

        ''' <summary>
        ''' Length and WorkCoord are strings, Number and CutterComp are Integers and CuttingDist is
        ''' a Double; nothing here checks that Number matches the key under which the tool is stored
        ''' in toolDictionary.
        ''' </summary>
        Public Class ToolData
            Private _Description As String
            Private _Number As Integer
            Private _Length As String
            Private _WorkCoord As String
            Private _CutterComp As Integer
            Private _CuttingDist As Double

            Public Property Description() As String
                Get
                    Return _Description
                End Get
                Set(ByVal value As String)
                    _Description = value
                End Set
            End Property
            Public Property Number() As Integer
                Get
                    Return _Number
                End Get
                Set(ByVal value As Integer)
                    _Number = value
                End Set
            End Property
            Public Property Length() As String
                Get
                    Return _Length
                End Get
                Set(ByVal value As String)
                    _Length = value
                End Set
            End Property
            Public Property WorkCoord() As String
                Get
                    Return _WorkCoord
                End Get
                Set(ByVal value As String)
                    _WorkCoord = value
                End Set
            End Property
            Public Property CutterComp() As Integer
                Get
                    Return _CutterComp
                End Get
                Set(ByVal value As Integer)
                    _CutterComp = value
                End Set
            End Property
            Public Property CuttingDist() As Double
                Get
                    Return _CuttingDist
                End Get
                Set(ByVal value As Double)
                    _CuttingDist = value
                End Set
            End Property

        End Class

        ''' <summary>
        ''' One sheet's total time and its tools; each sheet owns its own ToolList, separate from
        ''' the setup-wide toolDictionary.
        ''' </summary>
        Public Class SheetData
            ''' <summary>
            ''' Stored as a String while TotalTime is a Single, so each set turns the number into
            ''' text and each get parses it back using the current culture; under an English
            ''' culture, 12.5 is stored as "12.5".
            ''' </summary>
            Private _TotalTime As String
            Private _ToolList As New List(Of ToolData)

            Public Property TotalTime() As Single
                Get
                    Return _TotalTime
                End Get
                Set(ByVal value As Single)
                    _TotalTime = value
                End Set
            End Property
            Public Property ToolList() As List(Of ToolData)
                Get
                    Return _ToolList
                End Get
                Set(ByVal value As List(Of ToolData))
                    _ToolList = value
                End Set
            End Property

        End Class

    End Class

    ''' <summary>
    ''' Details for one NC code file and its sheet: sheet ID, material description and code, cut
    ''' time per sheet, EnclRecX and EnclRecY, quantity, sheet width and length, bunk number and a
    ''' rotation setting.
    ''' </summary>
    Public Class CodeFileData

        Private _SheetID As Integer
        Private _MaterialDesc As String
        ''' <summary>
        ''' A per-sheet figure; nothing in this class multiplies it by Quantity.
        ''' </summary>
        Private _CutTimePerSheet As Single
        Private _EnclRecX As Single
        Private _EnclRecY As Single
        Private _Quantity As Integer
        Private _MaterialCode As String
        Private _NCCodeFileName As String
        Private _SheetWidth As Single
        Private _SheetLength As Single
        Private _BunkNumber As Integer
        ''' <summary>
        ''' Held as free text rather than a Boolean, and nothing here limits which values it may
        ''' take.
        ''' </summary>
        Private _PartsCanRotate As String

        Public Property SheetID() As Integer
            Get
                Return _SheetID
            End Get
            Set(ByVal value As Integer)
                _SheetID = value
            End Set
        End Property
        Public Property MaterialDesc() As String
            Get
                Return _MaterialDesc
            End Get
            Set(ByVal value As String)
                _MaterialDesc = value
            End Set
        End Property

        Public Property CutTimePerSheet() As Single
            Get
                Return _CutTimePerSheet
            End Get
            Set(ByVal value As Single)
                _CutTimePerSheet = value
            End Set
        End Property
        Public Property EnclRecX() As Single
            Get
                Return _EnclRecX
            End Get
            Set(ByVal value As Single)
                _EnclRecX = value
            End Set
        End Property
        Public Property EnclRecY() As Single
            Get
                Return _EnclRecY
            End Get
            Set(ByVal value As Single)
                _EnclRecY = value
            End Set
        End Property

        Public Property Quantity() As Integer
            Get
                Return _Quantity
            End Get
            Set(ByVal value As Integer)
                _Quantity = value
            End Set
        End Property
        Public Property MaterialCode() As String
            Get
                Return _MaterialCode
            End Get
            Set(ByVal value As String)
                _MaterialCode = value
            End Set
        End Property

        Public Property NCCodeFileName() As String
            Get
                Return _NCCodeFileName
            End Get
            Set(ByVal value As String)
                _NCCodeFileName = value
            End Set
        End Property
        Public Property SheetWidth() As Single
            Get
                Return _SheetWidth
            End Get
            Set(ByVal value As Single)
                _SheetWidth = value
            End Set
        End Property
        Public Property SheetLength() As Single
            Get
                Return _SheetLength
            End Get
            Set(ByVal value As Single)
                _SheetLength = value
            End Set
        End Property

        Public Property BunkNumber() As Integer
            Get
                Return _BunkNumber
            End Get
            Set(ByVal value As Integer)
                _BunkNumber = value
            End Set
        End Property


        Public Property PartsCanRotate() As String
            Get
                Return _PartsCanRotate
            End Get
            Set(ByVal value As String)
                _PartsCanRotate = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A value type, so storing it in a List or Dictionary copies it, and a field of an element
    ''' read through a List indexer cannot be assigned directly; to change one, copy it out, edit
    ''' the copy and write it back.
    ''' </summary>
    Public Structure ScrapData
        Public ScrapRecord As Scrap
        Public OriginalMaterialCode As String
        Public SheetIndex As Integer
    End Structure

End Class

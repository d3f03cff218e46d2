' Turns one job record into an ordered list of values for a formatter, and first updates two
' settings files under a root folder. Format calls WriteAnest before anything else. WriteAnest
' raises WriteAnestARG with label and display settings, then rewrites Anest.sys and Anest.set.
' Each file is read whole, value fields are replaced on lines located by counting from section
' marker lines, and the text is written back. Only then does Format push its values, whose meaning
' depends on their position. JobRecord and RCIMROOT are shared state and must be set before Format
' runs.
Option Compare Text

<Global.System.Serializable(), _
 Global.System.Runtime.Serialization.DataContract()> _
Public Class KNOParams
    Implements IFormattable

    ''' <summary>
    ''' Carries fifteen job settings to a handler in a fixed argument order. WriteAnest fills the
    ''' first argument with the measurement system as a digit string and the rest straight from the
    ''' job record.
    ''' </summary>
    Public Delegate Sub WriteAnestARGEventHandler(ByVal psMeasurementSystem As String, ByVal psRepeatedLayout As Integer, ByVal psUseAnestDefaults As Boolean,
                                                  ByVal psAccuracy As Integer, ByVal psLabelParts As Boolean, ByVal psLabelRepParts As Boolean,
                                                  ByVal psLabelTextSize As String, ByVal psSummaryTextSize As String, ByVal psIncludeSummary As Boolean,
                                                  ByVal psDisplayPoint As Integer, ByVal psLongEdge As Boolean, ByVal psPartRotation As Boolean,
                                                  ByVal psReduceScale As Boolean, ByVal psHorizontalOnly As Boolean, ByVal psClusterParts As Integer)
    ''' <summary>
    ''' Raised once per Format call, synchronously, before the settings files are rewritten and
    ''' before any value reaches the formatter. A handler therefore sees BacksideNesting before
    ''' Format replaces a DBNull there with False.
    ''' </summary>
    Public Event WriteAnestARG As WriteAnestARGEventHandler

    Public Delegate Sub WriteAnestSysEventHandler()
    Public Event WriteAnestSys As WriteAnestSysEventHandler

    Public Delegate Sub WriteAnestSetEventHandler()
    Public Event WriteAnestSet As WriteAnestSetEventHandler

#Region "Constructors"
    ''' <summary>
    ''' Leaves RCIMROOT unset, so it must be assigned before Format because both settings file paths
    ''' are built from it.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Root is the folder expected to hold Anest.sys and Anest.set.
    ''' </summary>
    Public Sub New(Root As String)
        Me.RCIMROOT = Root
    End Sub
#End Region

#Region " Properties "

    Private _RCIMROOT As String
    Public Property RCIMROOT As String
        Get
            Return _RCIMROOT
        End Get
        Set(value As String)
            _RCIMROOT = value
        End Set
    End Property

    ''' <summary>
    ''' Source of every value Format emits; Format also writes back to it when BacksideNesting is
    ''' DBNull.
    ''' </summary>
    Private _jobRec As JobRecord
    Public Property JobRecord As JobRecord
        Get
            Return _jobRec
        End Get
        Set(value As JobRecord)
            _jobRec = value
        End Set
    End Property

    Private _shapeDoneFolder As String
    Public Property ShapeDoneFolder As String
        Get
            Return _shapeDoneFolder
        End Get
        Set(value As String)
            _shapeDoneFolder = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Apart from NestMode, every If or Select below adds exactly one value, so each field keeps
    ''' its position whatever the record holds.
    ''' </summary>
    Public Sub Format(formatEngine As IFormatter) Implements IFormattable.Format
        ' Runs before any AddData so the event handlers and both file rewrites finish first. If
        ' either settings file is missing, the reader constructor's exception leaves Format here.
        WriteAnest(JobRecord.JobGUID)
        formatEngine.AddData(Of String)("ZALRELIOAutomation 2009")
        formatEngine.AddData(Of String)(JobRecord.PrimaryDrawing)
        formatEngine.AddData(Of String)(JobRecord.PrimaryPost)
        formatEngine.AddData(Of String)(JobRecord.SecondaryDrawing)
        formatEngine.AddData(Of String)(JobRecord.SecondaryPost)
        formatEngine.AddData(Of String)(JobRecord.DOITFile)
        formatEngine.AddData(Of String)(BooleanConverter.ConvertToString(JobRecord.PrintNest))
        formatEngine.AddData(Of String)(BooleanConverter.ConvertToString(JobRecord.PrintSingleParts))
        ' Only 1 is emitted as "1"; 0, 2, 3 and any other value all emit "0". WriteAnest, in
        ' contrast, forwards 2 and 3 to its event as "2" and "3".
        Select Case JobRecord.MeasurementSystem
            Case 0
                formatEngine.AddData(Of String)("0")
            Case 1
                formatEngine.AddData(Of String)("1")
            Case 2
                formatEngine.AddData(Of String)("0")
            Case 3
                formatEngine.AddData(Of String)("0")
            Case Else
                formatEngine.AddData(Of String)("0")
        End Select
        formatEngine.AddData(Of String)(JobRecord.NCCodeExtension)
        formatEngine.AddData(Of String)(JobRecord.DefaultACADPrinter)
        formatEngine.AddData(Of String)(JobRecord.JobGUID)
        ' Platform newline sequences become spaces so a multi-line description still occupies a
        ' single field.
        formatEngine.AddData(Of String)(JobRecord.JobDescription.ToString.Replace(Environment.NewLine, " "))
        formatEngine.AddData(Of String)(JobRecord.LabelInfo1)
        formatEngine.AddData(Of String)(JobRecord.LabelInfo2)
        formatEngine.AddData(Of String)(JobRecord.LabelInfo3)
        formatEngine.AddData(Of String)(JobRecord.LabelInfo4)
        formatEngine.AddData(Of String)(BooleanConverter.ConvertToString(JobRecord.SaveNest))
        formatEngine.AddData(Of String)(BooleanConverter.ConvertToString(JobRecord.SaveAnestParts))
        formatEngine.AddData(Of String)(BooleanConverter.ConvertToString(JobRecord.DXFLaser))
        formatEngine.AddData(Of String)(BooleanConverter.ConvertToString(JobRecord.SaveGeometry))
        formatEngine.AddData(Of String)(BooleanConverter.ConvertToString(JobRecord.QtyPrintLabel))
        formatEngine.AddData(Of String)(BooleanConverter.ConvertToString(JobRecord.PrintSingleBarCode))
        formatEngine.AddData(Of String)(JobRecord.SecondShiftName.Trim)
        formatEngine.AddData(Of String)(JobRecord.PackingDirection.ToString().Trim)
        formatEngine.AddData(Of String)(JobRecord.NestingStart.ToString().Trim)
        formatEngine.AddData(Of String)(NullCheck.CheckNull(JobRecord.SheetOrgin, bsGlobals.nVarType.vString, "1").ToString.Trim)
        ' Inverted flag: a non-persistent sheet number emits "1" and a persistent one emits "0".
        If Not JobRecord.SheetNumberPersist Then
            formatEngine.AddData(Of String)("1")
        Else
            formatEngine.AddData(Of String)("0")
        End If
        ' Bridge wins over CommonLine. Both True gives "1", only CommonLine gives "2", and neither
        ' gives "0".
        If JobRecord.Bridge Then
            formatEngine.AddData(Of String)("1")
        ElseIf JobRecord.CommonLine Then
            formatEngine.AddData(Of String)("2")
        Else
            formatEngine.AddData(Of String)("0")
        End If
        ' A missing width emits the string "0". Otherwise only the magnitude is sent, while its
        ' sign is used in WriteAnestSysFile. For example, -0.125 emits 0.125 here and sets the
        ' Anest.sys bridge flag to 1.
        If IsDBNull(JobRecord.BridgeWidth) OrElse Not JobRecord.BridgeWidth.HasValue Then
            formatEngine.AddData(Of String)("0")
        Else
            formatEngine.AddData(Of Decimal)(Math.Abs(JobRecord.BridgeWidth.Value)) 'Bridge Width Value
        End If
        formatEngine.AddData(Of String)(NullCheck.CheckNull(JobRecord.MinCornerOffset, bsGlobals.nVarType.vString, "0").ToString.Trim)
        formatEngine.AddData(Of String)(NullCheck.CheckNull(JobRecord.MinAngle, bsGlobals.nVarType.vString, "0").ToString.Trim)
        formatEngine.AddData(Of String)(NullCheck.CheckNull(JobRecord.MinBridgePerPart, bsGlobals.nVarType.vString, "0").ToString.Trim)
        formatEngine.AddData(Of Object)(IIf(JobRecord.RenameLayers, "ON", "OFF"))
        formatEngine.AddData(Of Object)(IIf(IsDBNull(JobRecord.SmallArea), "0", JobRecord.SmallArea))
        formatEngine.AddData(Of Object)(IIf(IsDBNull(JobRecord.SequenceSort), "3", JobRecord.SequenceSort))
        formatEngine.AddData(Of Object)(IIf(IsDBNull(JobRecord.CreateSummaryReport), "OFF", IIf(JobRecord.CreateSummaryReport, "ON", "OFF")))
        formatEngine.AddData(Of Object)(IIf(IsDBNull(JobRecord.RepeatedLayout), "OFF", IIf(JobRecord.RepeatedLayout, "ON", "OFF")))
        ' Writes False back into the shared job record, so later reads of BacksideNesting,
        ' including this IIf, see a Boolean.
        If IsDBNull(JobRecord.BacksideNesting) Then
            JobRecord.BacksideNesting = False
        End If
        formatEngine.AddData(Of Object)(IIf(JobRecord.BacksideNesting, "ON", "OFF"))
        ' Sent verbatim as one field; an unset folder still occupies its position.
        formatEngine.AddData(Of String)(ShapeDoneFolder)
        ' Only exactly 1 turns this on; any other value emits "OFF". ForceSquare, PIPEnabled and
        ' SingleEdgeAllowance follow the same rule below.
        If JobRecord.AccNDec = 1 Then
            formatEngine.AddData(Of String)("ON")
        Else
            formatEngine.AddData(Of String)("OFF")
        End If
        formatEngine.AddData(Of String)(JobRecord.BridgeOverride)
        formatEngine.AddData(Of Decimal?)(JobRecord.ClusterBridge)
        If JobRecord.ForceSquare = 1 Then
            formatEngine.AddData(Of String)("ON")
        Else
            formatEngine.AddData(Of String)("OFF")
        End If
        ' Inverted mapping: 0 emits "ON" and any other value emits "OFF".
        If JobRecord.FlattenSpline = 0 Then
            formatEngine.AddData(Of String)("ON")
        Else
            formatEngine.AddData(Of String)("OFF")
        End If
        formatEngine.AddData(Of String)(JobRecord.PIPNoCutLayer)
        formatEngine.AddData(Of Decimal?)(JobRecord.NestHeaderTextHeight)
        If JobRecord.PrintNestPDF Then
            formatEngine.AddData(Of String)("ON")
        Else
            formatEngine.AddData(Of String)("OFF")
        End If
        If JobRecord.PrintSinglePDF Then
            formatEngine.AddData(Of String)("ON")
        Else
            formatEngine.AddData(Of String)("OFF")
        End If
        formatEngine.AddData(Of Integer?)(JobRecord.CombinePDFs)
        formatEngine.AddData(Of String)(JobRecord.PinTrimAmount)
        If JobRecord.PIPEnabled = 1 Then
            formatEngine.AddData(Of String)("ON")
        Else
            formatEngine.AddData(Of String)("OFF")
        End If
        formatEngine.AddData(Of Decimal?)(JobRecord.PIPArea)
        formatEngine.AddData(Of String)(JobRecord.PIPLayer)
        formatEngine.AddData(Of Decimal?)(JobRecord.PIPXMin)
        formatEngine.AddData(Of Decimal?)(JobRecord.PIPYMin)
        ' Values other than 0 and 1 still add one field, an empty string, so later positions do
        ' not shift.
        Select Case JobRecord.PlotDirection
            Case 0
                formatEngine.AddData(Of String)("L")
            Case 1
                formatEngine.AddData(Of String)("P")
            Case Else
                formatEngine.AddData(Of String)("")
        End Select
        formatEngine.AddData(Of Decimal?)(JobRecord.GeometryScale)
        formatEngine.AddData(Of String)(JobRecord.SinglePrefix)
        formatEngine.AddData(Of String)(JobRecord.SingleSuffix)
        formatEngine.AddData(Of Decimal?)(JobRecord.SmallDimension)
        formatEngine.AddData(Of String)(JobRecord.StartPointOverride)
        If JobRecord.SingleEdgeAllowance = 1 Then
            formatEngine.AddData(Of String)("ON")
        Else
            formatEngine.AddData(Of String)("OFF")
        End If
        If JobRecord.SingleSummaryReport Then
            formatEngine.AddData(Of String)("ON")
        Else
            formatEngine.AddData(Of String)("OFF")
        End If
        formatEngine.AddData(Of Integer?)(JobRecord.StaydownPIPBridging)
        ' A non-numeric offset is replaced by the integer 0 so that the field is still present.
        If IsNumeric(JobRecord.SmallPartEdgeOffset) Then
            formatEngine.AddData(Of Decimal?)(JobRecord.SmallPartEdgeOffset)
        Else
            formatEngine.AddData(Of Integer)(0)
        End If
        If JobRecord.EnableCutterBridge Then
            formatEngine.AddData(Of String)("ON")
        Else
            formatEngine.AddData(Of String)("OFF")
        End If
        formatEngine.AddData(Of Decimal?)(JobRecord.SMXArea)
        formatEngine.AddData(Of Decimal?)(JobRecord.SMXDimension)
        formatEngine.AddData(Of String)(JobRecord.PinTrimAmountX)
        formatEngine.AddData(Of Decimal?)(JobRecord.BridgeRadius)
        formatEngine.AddData(Of Object)(IIf(JobRecord.RenameInsideLayers = True, "ON", "OFF"))
        formatEngine.AddData(Of Object)(IIf(IsDBNull(JobRecord.ISMLArea), "0", JobRecord.ISMLArea))
        formatEngine.AddData(Of Object)(IIf(IsDBNull(JobRecord.ISMLDimension), "0", JobRecord.ISMLDimension))
        formatEngine.AddData(Of Object)(IIf(IsDBNull(JobRecord.ISMXArea), "0", JobRecord.ISMXArea))
        formatEngine.AddData(Of Object)(IIf(IsDBNull(JobRecord.ISMXDimension), "0", JobRecord.ISMXDimension))
        If JobRecord.CreateFMAFile Then
            formatEngine.AddData(Of String)("ON")
        Else
            formatEngine.AddData(Of String)("OFF")
        End If
        ' Modes 1 and 2 carry a leading space. For any other mode no value is added, so the job
        ' name moves up one position.
        Select Case JobRecord.NestMode
            Case 0
                formatEngine.AddData(Of String)("NONE")
            Case 1
                formatEngine.AddData(Of String)(" -MaxL")
            Case 2
                formatEngine.AddData(Of String)(" -MaxU")
        End Select
        ' Job name is the final field.
        formatEngine.AddData(Of String)(JobRecord.JobName)
    End Sub

    Private Sub WriteAnest(psJobGUID As String)
        ' Every branch passes identical arguments except the first. 0 to 3 are sent as their own
        ' digit, and any other value as "0".
        Select Case JobRecord.MeasurementSystem
            Case 0
                RaiseEvent WriteAnestARG("0", CInt(JobRecord.RepeatedLayout), JobRecord.UseAnestDefaults, CInt(JobRecord.Accuracy), JobRecord.LabelParts,
                                         JobRecord.LabelRepParts, JobRecord.LabelTextSize, JobRecord.SummaryTextSize, JobRecord.SummaryReport,
                                         JobRecord.DisplayPoint, JobRecord.IsTextDisplayLongEdge, JobRecord.IsTextDisplayPartRotation,
                                         JobRecord.IsTextDisplayReduceScale, JobRecord.HorizontalOnly, CInt(JobRecord.ClusterParts))
            Case 1
                RaiseEvent WriteAnestARG("1", CInt(JobRecord.RepeatedLayout), JobRecord.UseAnestDefaults, CInt(JobRecord.Accuracy), JobRecord.LabelParts,
                                         JobRecord.LabelRepParts, JobRecord.LabelTextSize, JobRecord.SummaryTextSize, JobRecord.SummaryReport,
                                         JobRecord.DisplayPoint, JobRecord.IsTextDisplayLongEdge, JobRecord.IsTextDisplayPartRotation,
                                         JobRecord.IsTextDisplayReduceScale, JobRecord.HorizontalOnly, CInt(JobRecord.ClusterParts))
            Case 2
                RaiseEvent WriteAnestARG("2", CInt(JobRecord.RepeatedLayout), JobRecord.UseAnestDefaults, CInt(JobRecord.Accuracy), JobRecord.LabelParts,
                                         JobRecord.LabelRepParts, JobRecord.LabelTextSize, JobRecord.SummaryTextSize, JobRecord.SummaryReport,
                                         JobRecord.DisplayPoint, JobRecord.IsTextDisplayLongEdge, JobRecord.IsTextDisplayPartRotation,
                                         JobRecord.IsTextDisplayReduceScale, JobRecord.HorizontalOnly, CInt(JobRecord.ClusterParts))
            Case 3
                RaiseEvent WriteAnestARG("3", CInt(JobRecord.RepeatedLayout), JobRecord.UseAnestDefaults, CInt(JobRecord.Accuracy), JobRecord.LabelParts,
                                         JobRecord.LabelRepParts, JobRecord.LabelTextSize, JobRecord.SummaryTextSize, JobRecord.SummaryReport,
                                         JobRecord.DisplayPoint, JobRecord.IsTextDisplayLongEdge, JobRecord.IsTextDisplayPartRotation,
                                         JobRecord.IsTextDisplayReduceScale, JobRecord.HorizontalOnly, CInt(JobRecord.ClusterParts))
            Case Else
                RaiseEvent WriteAnestARG("0", CInt(JobRecord.RepeatedLayout), JobRecord.UseAnestDefaults, CInt(JobRecord.Accuracy), JobRecord.LabelParts,
                                         JobRecord.LabelRepParts, JobRecord.LabelTextSize, JobRecord.SummaryTextSize, JobRecord.SummaryReport,
                                         JobRecord.DisplayPoint, JobRecord.IsTextDisplayLongEdge, JobRecord.IsTextDisplayPartRotation,
                                         JobRecord.IsTextDisplayReduceScale, JobRecord.HorizontalOnly, CInt(JobRecord.ClusterParts))
        End Select

        'Write Anest.sys
        WriteAnestSysFile(NullCheck.CheckNull(JobRecord.BridgeWidth, bsGlobals.nVarType.vDouble_Dec2, Nothing),
                          CDbl(NullCheck.CheckNull(JobRecord.ToleranceAngle, bsGlobals.nVarType.vDouble_Dec2, Nothing)),
                          CDbl(NullCheck.CheckNull(JobRecord.WidthScaleFactor, bsGlobals.nVarType.vDouble_Dec2, Nothing)),
                          CDbl(NullCheck.CheckNull(JobRecord.LengthScaleFactor, bsGlobals.nVarType.vDouble_Dec2, Nothing)),
                          CDbl(NullCheck.CheckNull(JobRecord.AutoScaleFactor, bsGlobals.nVarType.vDouble_Dec2, Nothing)),
                          CInt(NullCheck.CheckNull(JobRecord.SPCSmallPartZone, bsGlobals.nVarType.vDouble_Dec2, Nothing)),
                          CDec(NullCheck.CheckNull(JobRecord.SPCPercentExtension, bsGlobals.nVarType.vDouble_Dec2, Nothing)),
                          CBool(NullCheck.CheckNull(JobRecord.FillerPackingControl, bsGlobals.nVarType.bBoolean, Nothing)))

        'Write Anest.set
        WriteAnestSETFile(JobRecord.NestHorzSpacing,
                          JobRecord.NestSummaryLength,
                          JobRecord.NestVertSpacing,
                          JobRecord.NestLayoutsPerRow,
                          JobRecord.NestSummaryLocation,
                          JobRecord.SKMinimumX,
                          JobRecord.SKMinimumY,
                          JobRecord.SKCutoffControl,
                          JobRecord.MeasurementSystem)


    End Sub

    ''' <summary>
    ''' Each section is found by an exact marker line. Lines are then counted from it, and a chosen
    ''' line's value is replaced while its text from the first '#' onward is kept. Lines outside the
    ''' counted positions pass through unchanged.
    ''' </summary>
    Private Sub WriteAnestSysFile(BridgeWidth As String,
                                  ToleranceAngle As Double,
                                  TextWidthSF As Double,
                                  TextLengthSF As Double,
                                  AutoTextSF As Double,
                                  SPCSmallPartZone As Integer,
                                  SPCPercentExtension As Decimal,
                                  FillerPackingControl As Boolean)
        ' Opened outside the Try, so a missing file propagates to the caller instead of being
        ' caught below.
        Dim r As New IO.StreamReader(RCIMROOT & "\Anest.sys")
        ' Accumulates the whole rewritten file. Each line is re-terminated with
        ' Environment.NewLine, including the last one.
        Dim s As String = ""
        Dim l As String = ""
        Dim bridgeSection As Boolean = False
        Dim bridgeLineCount As Integer = 0
        Dim textSection As Boolean = False
        Dim textDisplayCount As Integer = 0
        Dim moreSection As Boolean = False
        Dim moreCount As Integer = 0
        Dim remnantSection As Boolean = False
        Dim remnantCount As Integer = 0

        ' Any exception while reading returns before the writer is created, so the file keeps its
        ' old contents. This includes a non-numeric bridge width in CDbl, or a chosen line without
        ' '#' making Substring receive -1.
        Try
            While Not r.EndOfStream
                ' Counting happens before the next read, so the marker line itself is 0 and the
                ' first line after it is 1. Counters keep growing to the end of the file, so each
                ' chosen position matches only once.
                If bridgeSection Then bridgeLineCount += 1
                l = r.ReadLine
                ' Under Option Compare Text this comparison ignores case, but the whole line must
                ' match, with no extra spaces.
                If l = "@BRIDGE_CONTROL" Then bridgeSection = True
                ' The second line after the marker holds the bridge flag. Double spaces are
                ' removed and the first character, the old flag, is dropped before the new flag
                ' and padding are prepended. "0  # x" becomes "0# x", then "# x", then "1        #
                ' x" for a negative width.
                If bridgeLineCount = 2 Then
                    If CDbl(BridgeWidth) < 0 Then
                        l = "1        " & l.Replace("  ", "").Substring(1)
                    Else
                        l = "0        " & l.Replace("  ", "").Substring(1)
                    End If
                End If
                If textSection Then textDisplayCount += 1
                If l = "@TEXT_DISPLAY_CONTROL" Then textSection = True
                ' The first four lines after @TEXT_DISPLAY_CONTROL receive the tolerance angle and
                ' the width, length and auto text scale factors, in that order. Doubles are turned
                ' into text by concatenation, which follows the current culture's number format.
                Select Case textDisplayCount
                    Case 1
                        l = ToleranceAngle & "  " & l.Substring(l.IndexOf("#"))
                    Case 2
                        l = TextWidthSF & "     " & l.Substring(l.IndexOf("#"))
                    Case 3
                        l = TextLengthSF & "   " & l.Substring(l.IndexOf("#"))
                    Case 4
                        l = AutoTextSF & "   " & l.Substring(l.IndexOf("#"))
                End Select
                If moreSection Then moreCount += 1
                If l = "@MORE_NEST_CONTROL" Then moreSection = True
                ' Lines one to three after @MORE_NEST_CONTROL are left alone. Line four takes the
                ' small part zone and line five the percent extension.
                Select Case moreCount
                    Case 4
                        l = SPCSmallPartZone & "   " & l.Substring(l.IndexOf("#"))
                    Case 5
                        l = SPCPercentExtension & "   " & l.Substring(l.IndexOf("#"))
                End Select
                If remnantSection Then remnantCount += 1
                If l = "@REMNANT_CONTROL" Then remnantSection = True
                ' The first line after @REMNANT_CONTROL holds the filler packing switch, written
                ' as 1 or 0.
                If remnantCount = 1 Then
                    If FillerPackingControl Then
                        l = "1  " & l.Substring(l.IndexOf("#"))
                    Else
                        l = "0  " & l.Substring(l.IndexOf("#"))
                    End If
                End If

                s = s & l & Environment.NewLine
            End While
        Catch ex As Exception
            Return
        Finally
            r.Close()
        End Try

        ' The StreamWriter replaces the file's contents with the rebuilt text. A write failure is
        ' ignored, and Finally still closes the writer.
        Dim w As New IO.StreamWriter(RCIMROOT & "\Anest.sys")
        Try
            w.Write(s)
        Catch ex As Exception

        Finally
            w.Close()
        End Try
    End Sub

    Private Sub WriteAnestSETFile(HorzSpacing As String,
                                  SummaryLength As String,
                                  VertSpacing As String,
                                  LayoutsPerRow As String,
                                  SummaryLocation As String,
                                  SK_XMinimum As String,
                                  SK_YMinimum As String,
                                  SK_CutoffControl As Boolean, measurement As Integer)
        ' As with Anest.sys, a missing file throws from here out to Format.
        Dim r As New IO.StreamReader(RCIMROOT & "\Anest.set")
        Dim s As String = ""
        Dim l As String = ""
        Dim layoutSplit() As String
        Dim smallCount As Integer
        Dim layoutSection As Boolean
        Dim skeletonSection As Boolean
        Dim skeletonCount As Integer = 0

        Try
            'A new file downloaded from the server will be in english, if the user wants metric then the numbers must be converted
            Dim skminx As Object
            Dim skminy As Object
            Dim skminxInch As Object
            Dim skminyInch As Object
            ' Produces both unit forms of the skeleton minimums. With measurement 1, "50.8" stays
            ' 50.8 and becomes 2 in inches. Otherwise, "2" is taken as inches and becomes 50.8. A
            ' non-numeric value makes CDbl throw before any line is read.
            If measurement = 1 Then
                skminx = SK_XMinimum
                skminy = SK_YMinimum
                skminxInch = CDbl(SK_XMinimum) / 25.4
                skminyInch = CDbl(SK_YMinimum) / 25.4
            Else
                skminx = CDbl(SK_XMinimum) * 25.4
                skminy = CDbl(SK_YMinimum) * 25.4
                skminxInch = SK_XMinimum
                skminyInch = SK_YMinimum
            End If

            While Not r.EndOfStream
                l = r.ReadLine
                ' The @LAYOUT line itself is not counted. Every following line, to the end of the
                ' file, increments smallCount.
                If layoutSection = False Then
                    If l = "@LAYOUT" Then
                        layoutSection = True
                    End If
                Else
                    smallCount += 1
                    layoutSplit = Nothing
                    ' Keeps the pieces around '#' so the original comment of a replaced layout
                    ' line can be re-attached when the line is output.
                    layoutSplit = l.Split("#")

                    If smallCount = 1 Then
                        ' Spacing is rounded to one decimal, so 0.37 becomes 0.4, and is followed
                        ' by a fixed second field of 1. The other four lines take their values
                        ' unchanged.
                        l = Math.Round(CDbl(HorzSpacing), 1) & " 1      #"
                    ElseIf smallCount = 2 Then
                        l = SummaryLength & "         #"
                    ElseIf smallCount = 3 Then
                        l = VertSpacing & "        #"
                    ElseIf smallCount = 4 Then
                        l = LayoutsPerRow & "          #"
                    ElseIf smallCount = 5 Then
                        l = SummaryLocation & "          #"
                    End If
                End If

                If skeletonSection Then skeletonCount += 1
                If l = "@SKELETON_CUT" Then skeletonSection = True
                'Special Case Lines
                Select Case skeletonCount
                    Case 3
                        ' Writes millimetre x, millimetre y, inch x and inch y, then the comment
                        ' from '#', which follows directly with no separating space. For example:
                        ' "50.8 50.8 2 2#...".
                        l = skminx & " " & skminy & " " & skminxInch & " " & skminyInch & l.Substring(l.IndexOf("#"))
                    Case 6
                        ' Cutoff control is written as 1 when on and 0 when off, in front of the
                        ' existing comment.
                        If SK_CutoffControl Then
                            l = "1  " & l.Substring(l.IndexOf("#"))
                        Else
                            l = "0  " & l.Substring(l.IndexOf("#"))
                        End If
                    Case 2
                    Case 1
                End Select
                'End Special Case

                Select Case smallCount
                    ' Only the text between the first and second '#' of the original line is
                    ' re-attached. A layout line without '#' has no second piece, and the
                    ' resulting exception abandons the rewrite.
                    Case 1, 2, 3, 4, 5
                        s = s & l & layoutSplit(1) & Environment.NewLine
                    Case Else
                        s = s & l & Environment.NewLine
                End Select
            End While
        Catch ex As Exception
            Return
        Finally
            r.Close()
        End Try


        ' The rebuilt text replaces the whole file. As with Anest.sys, a write failure is ignored
        ' and the writer is still closed.
        Dim w As New IO.StreamWriter(RCIMROOT & "\Anest.set")
        Try
            w.Write(s)
        Catch ex As Exception

        Finally
            w.Close()
        End Try
    End Sub
End Class

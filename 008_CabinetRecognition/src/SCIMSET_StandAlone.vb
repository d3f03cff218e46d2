''' <summary>
''' Saves and loads one shared settings object, DefaultInstance.DEFAULTSETTINGs, as a plain text
''' file of "Key = value" lines, one line per setting. Writing passes each value through
''' EvaluateWrite, which turns Booleans into "Yes" or "No" and leaves other values as they are.
''' Reading splits each line into a key and a value, passes the value through EvaluateRead to turn
''' "Yes" or "No" back into a Boolean, and assigns it to the property that matches the key. Because
''' the reader matches by key name, line order doesn't matter. A key spelled differently in the two
''' routines is written but silently dropped on load. Loading overwrites the shared instance in
''' place.
''' </summary>
Module SCIMSET_StandAlone

    ''' <summary>
    ''' Despite its name, this only writes the current shared settings out to the settings file and
    ''' loads nothing.
    ''' </summary>
    Public Sub GetSolidCIMSettings()

        Call WRITESCIMSETTINGS()

    End Sub

    ''' <summary>
    ''' Writes every setting of the shared instance to AppSettingsFolder\SettingsFileName.
    ''' File.CreateText creates the file or truncates an existing one, so the previous contents are
    ''' gone as soon as this starts. The folder must already exist, or the call throws.
    ''' </summary>
    Public Sub WRITESCIMSETTINGS()
        Dim fw As System.IO.StreamWriter
        Dim s As SCIMSettings = DefaultInstance.DEFAULTSETTINGs
        Dim FileName As String = s.AppSettingsFolder & "\" & s.SettingsFileName
        fw = IO.File.CreateText(FileName)
        ' Each line is "Key = value", and READSCIMSETTINGS trims off the spaces around "=". Each
        ' key name here must match a Case label in READSCIMSETTINGS exactly, or the value is saved
        ' but never read back.
        fw.WriteLine("HalfThick_Cube = " & EvaluateWrite(s.CubeLimit))
        fw.WriteLine("MaxThick = " & EvaluateWrite(s.MaxThickness))
        fw.WriteLine("MinThick = " & EvaluateWrite(s.MinThickness))

        fw.WriteLine("DadoRect = " & EvaluateWrite(s.DadoRectangle))
        fw.WriteLine("RabetRect = " & EvaluateWrite(s.RabbetRectangle))
        fw.WriteLine("DadoMaxW = " & EvaluateWrite(s.DadoMaxWidth))


        fw.WriteLine("RabetMaxW = " & EvaluateWrite(s.RabbetMaxWidth))
        fw.WriteLine("DadoExt = " & EvaluateWrite(s.DadoExtension))
        fw.WriteLine("RabetExt = " & EvaluateWrite(s.RabbetExtension))
        fw.WriteLine("MiterExt = " & EvaluateWrite(s.MiterExtension))
        fw.WriteLine("BevelExt = " & EvaluateWrite(s.BevelExtension))
        fw.WriteLine("MaxAngle = " & EvaluateWrite(s.MaximumAngle))
        fw.WriteLine("MinAngle = " & EvaluateWrite(s.MinimumAngle))
        fw.WriteLine("ToeKick = " & EvaluateWrite(s.TrimToeKick))
        fw.WriteLine("Recognition = " & EvaluateWrite(s.PartRecognition))
        fw.WriteLine("Panel = " & EvaluateWrite(s.Panelization))


        fw.WriteLine("Increment_Metric = " & EvaluateWrite(s.DimIncrementMetric))
        fw.WriteLine("Increment_Inch = " & EvaluateWrite(s.DimIncrementInch))

        fw.WriteLine("SlotExt = " & EvaluateWrite(s.SlotExtension))
        fw.WriteLine("SlotMaxWidth = " & EvaluateWrite(s.SlotMaxWidth))


        fw.WriteLine("HoleLayer = " & EvaluateWrite(s.HoleLayer))
        fw.WriteLine("MaxHoleDia = " & EvaluateWrite(s.MaxHoleDiameter))


        fw.WriteLine("MaxRadius = " & EvaluateWrite(s.MaxRadius))
        fw.WriteLine("MinRadius = " & EvaluateWrite(s.MinRadius))
        fw.WriteLine("MinArea = " & EvaluateWrite(s.MinArea))
        fw.WriteLine("MaxArea = " & EvaluateWrite(s.MaxArea))
        fw.WriteLine("AreaLayer = " & EvaluateWrite(s.IncludeAreaInLayer))


        fw.WriteLine("Minimum_Width = " & EvaluateWrite(s.MinWidth))
        fw.WriteLine("Maximum_Width = " & EvaluateWrite(s.MaxWidth))
        fw.WriteLine("CutoutWidth = " & EvaluateWrite(s.CutoutWidth))
        fw.WriteLine("CutoutExt = " & EvaluateWrite(s.CutOutExtension))

        fw.WriteLine("BackSideDwg = " & EvaluateWrite(s.CreateBackSideDwg))
        fw.WriteLine("BackSideCSV = " & EvaluateWrite(s.CreateBackSideCSV))
        fw.WriteLine("OutSideClosed = " & EvaluateWrite(s.OutSideClosedShape))
        fw.WriteLine("OutSideOpen = " & EvaluateWrite(s.OutSideOpenShape))
        fw.WriteLine("OutSideSplitOpen = " & EvaluateWrite(s.OutSideSplitOpenShape))
        fw.WriteLine("SideDetect = " & EvaluateWrite(s.SideDetection))


        ' This key is written with an empty value, and the reader's Case for it does nothing, so
        ' it survives a round trip only as a placeholder.
        fw.WriteLine("Settings_Version = ")
        fw.WriteLine("Layout_Spacing = " & EvaluateWrite(s.LayOutSpacing))
        fw.WriteLine("Bind_XREF = " & EvaluateWrite(s.BindXREF))
        fw.WriteLine("Export_All = " & EvaluateWrite(s.ExportAllGeos))
        fw.WriteLine("Suppress_Solid = " & EvaluateWrite(s.SuppressSolidOnExport))

        fw.WriteLine("Export_Type = " & EvaluateWrite(s.ExportType))

        ' The value is a fixed literal, not a property of the settings object. The reader has no
        ' Case for this key, so the line is ignored on load.
        fw.WriteLine("PoliCad_Folder = " & "C:\Program Files\Super CAD\POLICAD7.9+\Data")

        fw.WriteLine("PersistSCIMConnect = " & EvaluateWrite(s.PersistSCIMConnect))

        fw.WriteLine("HatchColorRGB = " & EvaluateWrite(s.HatchColorRGB))
        fw.WriteLine("IgnoreColorRGB = " & EvaluateWrite(s.IgnoreColorRGB))

        fw.WriteLine("Transparency = " & EvaluateWrite(s.Transparency))

        fw.WriteLine("MultiBodyMaterials = " & EvaluateWrite(s.MultiBodyMaterials))

        fw.WriteLine("MultiBodyNames = " & EvaluateWrite(s.MultiBodyNames))


        fw.WriteLine("CreatePDFCutList = " & EvaluateWrite(s.CreatePDFCutlist))

        fw.WriteLine("SimplifiedDrawingLocation = " & EvaluateWrite(s.SimplifiedDrawingLocation))
        fw.WriteLine("CreateSimplifiedDrawing = " & EvaluateWrite(s.CreateSimplifiedDrawing))
        fw.WriteLine("CreateEdgebandRanges = " & EvaluateWrite(s.CreateEdgebandRanges))
        fw.WriteLine("FilterList = " & EvaluateWrite(s.FilterCategory))
        fw.WriteLine("SCIMConnectList = " & EvaluateWrite(s.SCIMConnect_Categories))


        ' Close flushes the buffered text to disk, so without it the file could be left empty or
        ' cut short.
        fw.Close()
        fw.Dispose()
    End Sub

    ''' <summary>
    ''' Loads settings from FileName into the shared instance one property at a time. Any setting
    ''' whose key is absent, unknown or fails to convert keeps its current value. An empty name, a
    ''' missing AppSettingsFolder or a missing file each return without changing anything. The
    ''' folder check is on AppSettingsFolder, not on the folder that contains FileName.
    ''' </summary>
    Public Sub READSCIMSETTINGS(ByVal FileName As String)

        If FileName = "" Then
            Exit Sub
        End If


        Dim fr As System.IO.StreamReader
        Dim Line As String
        Dim SplitLine As String()
        Dim LineSplit As String()
        Dim settingKey As String
        Dim val As String

        Dim s As SCIMSettings = DefaultInstance.DEFAULTSETTINGs
        If IO.Directory.Exists(s.AppSettingsFolder) Then
            If IO.File.Exists(FileName) Then
                fr = IO.File.OpenText(FileName)
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If


        Do
            ' Lets the Windows Forms message loop handle pending events between lines, so the UI
            ' keeps responding while the file is read.
            System.Windows.Forms.Application.DoEvents()
            Line = fr.ReadLine
            ' ReadLine returns Nothing only at end of file. A blank line comes back as "" and goes
            ' on to the split below.
            If Line Is Nothing Then
                Exit Do
            End If
            ' ReadLine already ends a line at CR, LF or CRLF, so this split yields the whole line
            ' as its single piece.
            SplitLine = Line.Split(Chr(13))
            For x = 0 To SplitLine.Count - 1
                ' Splits at the first "=" only, so the value keeps any further "=".
                ' For example, "Key = a=b" gives the value "a=b".
                LineSplit = Split(SplitLine(x), "=", 2)

                ' Trim drops the spaces the writer puts around "=", so "MaxThick = 0.75" gives the
                ' key "MaxThick" and the value "0.75".
                settingKey = Trim(LineSplit(0))

                ' A line without "=", a blank line included, gives a one-element array, so
                ' LineSplit(1) throws. The catch then moves on to the next line of the file.
                Try
                    val = Trim(LineSplit(1))
                Catch ex As Exception
                    Continue Do
                End Try

                ' Any exception from a property assignment, such as a value that can't convert to
                ' the property's type, is swallowed here. That setting keeps its old value, and
                ' reading goes on.
                Try


                    ' Keys are matched on their exact text. A key with no Case, such as
                    ' PoliCad_Folder, falls through with no effect.
                    Select Case settingKey
                        Case "HalfThick_Cube"
                            s.CubeLimit = EvaluateRead(val)
                        Case "MaxThick"
                            s.MaxThickness = EvaluateRead(val)
                        Case "MinThick"
                            s.MinThickness = EvaluateRead(val)
                        Case "DadoRect"
                            s.DadoRectangle = EvaluateRead(val)
                        Case "RabetRect"
                            s.RabbetRectangle = EvaluateRead(val)
                        Case "DadoMaxW"
                            s.DadoMaxWidth = EvaluateRead(val)
                        Case "RabetMaxW"
                            s.RabbetMaxWidth = EvaluateRead(val)
                        Case "DadoExt"
                            s.DadoExtension = EvaluateRead(val)
                        Case "RabetExt"
                            s.RabbetExtension = EvaluateRead(val)
                        Case "MiterExt"
                            s.MiterExtension = EvaluateRead(val)
                        Case "BevelExt"
                            s.BevelExtension = EvaluateRead(val)
                        Case "MaxAngle"
                            s.MaximumAngle = EvaluateRead(val)
                        Case "MinAngle"
                            s.MinimumAngle = EvaluateRead(val)
                        Case "ToeKick"
                            s.TrimToeKick = EvaluateRead(val)
                        Case "Recognition"
                            s.PartRecognition = EvaluateRead(val)
                        Case "Panel"
                            s.Panelization = EvaluateRead(val)
                        Case "Increment_Metric"
                            s.DimIncrementMetric = EvaluateRead(val)
                        Case "Increment_Inch"
                            s.DimIncrementInch = EvaluateRead(val)
                        Case "SlotExt"
                            s.SlotExtension = EvaluateRead(val)
                        Case "SlotMaxWidth"
                            s.SlotMaxWidth = EvaluateRead(val)
                        Case "HoleLayer"
                            s.HoleLayer = EvaluateRead(val)
                        Case "MaxHoleDia"
                            s.MaxHoleDiameter = EvaluateRead(val)
                        ' MinHoleDia is accepted but its value is discarded, and the writer never
                        ' emits this key.
                        Case "MinHoleDia"
                        Case "MaxRadius"
                            s.MaxRadius = EvaluateRead(val)
                        Case "MinRadius"
                            s.MinRadius = EvaluateRead(val)
                        Case "MinArea"
                            s.MinArea = EvaluateRead(val)
                        Case "MaxArea"
                            s.MaxArea = EvaluateRead(val)
                        Case "AreaLayer"
                            s.IncludeAreaInLayer = EvaluateRead(val)
                        Case "Minimum_Width"
                            s.MinWidth = EvaluateRead(val)
                        Case "Maximum_Width"
                            s.MaxWidth = EvaluateRead(val)
                        Case "CutoutWidth"
                            s.CutoutWidth = EvaluateRead(val)
                        Case "CutoutExt"
                            s.CutOutExtension = EvaluateRead(val)
                        Case "BackSideDwg"
                            s.CreateBackSideDwg = EvaluateRead(val)
                        Case "BackSideCSV"
                            s.CreateBackSideCSV = EvaluateRead(val)
                        Case "OutSideClosed"
                            s.OutSideClosedShape = EvaluateRead(val)
                        Case "OutSideOpen"
                            s.OutSideOpenShape = EvaluateRead(val)
                        Case "OutSideSplitOpen"
                            s.OutSideSplitOpenShape = EvaluateRead(val)
                        Case "SideDetect"
                            s.SideDetection = EvaluateRead(val)
                        Case "Settings_Version"
                        Case "Layout_Spacing"
                            s.LayOutSpacing = EvaluateRead(val)
                        Case "Bind_XREF"
                            s.BindXREF = EvaluateRead(val)
                        Case "Export_All"
                            s.ExportAllGeos = EvaluateRead(val)
                        Case "Suppress_Solid"
                            s.SuppressSolidOnExport = EvaluateRead(val)
                        Case "Export_Type"
                            s.ExportType = EvaluateRead(val)
                        Case "PersistSCIMConnect"
                            s.PersistSCIMConnect = EvaluateRead(val)

                        Case "HatchColorRGB"
                            s.HatchColorRGB = EvaluateRead(val)

                        Case "IgnoreColorRGB"
                            s.IgnoreColorRGB = EvaluateRead(val)

                        Case "Transparency"
                            ' The raw string is assigned without EvaluateRead, so "Yes" or "No"
                            ' here would not become a Boolean. Any conversion happens in the
                            ' assignment to the property's type.
                            s.Transparency = (val)

                        Case "MultiBodyMaterials"
                            s.MultiBodyMaterials = EvaluateRead(val)

                        Case "MultiBodyNames"
                            s.MultiBodyNames = EvaluateRead(val)

                        Case "CreatePDFCutList"
                            s.CreatePDFCutlist = EvaluateRead(val)
                        Case "SimplifiedDrawingLocation"
                            ' This is also assigned as raw text, so a path is kept exactly as
                            ' written, apart from the trimming above.
                            s.SimplifiedDrawingLocation = (val)
                        Case "CreateSimplifiedDrawing"
                            s.CreateSimplifiedDrawing = EvaluateRead(val)
                        Case "CreateEdgebandRanges"
                            s.CreateEdgebandRanges = EvaluateRead(val)
                        Case "FilterList"
                            s.FilterCategory = EvaluateRead(val)
                        Case "SCIMConnectList"
                            s.SCIMConnect_Categories = EvaluateRead(val)


                    End Select
                Catch ex As Exception
                End Try
            Next
        Loop Until Line Is Nothing

        ' Close and Dispose release the file handle. Every early exit above happens before the
        ' file is opened, so those paths hold no handle.
        fr.Close()
        fr.Dispose()

    End Sub

    ''' <summary>
    ''' Returns a Boolean as "Yes" or "No" and any other value unchanged. For example, True gives
    ''' "Yes", while 0.75 stays 0.75 and the caller's &amp; turns it into text. The parameter and
    ''' return are untyped Object, so any property type can pass through.
    ''' </summary>
    Public Function EvaluateWrite(ByVal TextYesNo)
        If Not TypeOf TextYesNo Is Boolean Then
            Return TextYesNo
        End If
        ' Only Booleans reach this Select, so Case Else is never taken.
        Select Case TextYesNo

            Case = True
                Return "Yes"
            Case = False
                Return "No"
            Case Else

                Return TextYesNo

        End Select

    End Function
    ''' <summary>
    ''' Reverses EvaluateWrite: exactly "Yes" gives True, exactly "No" gives False, and anything
    ''' else, such as "0.75", comes back as the same string. The caller's assignment then converts
    ''' that string to the property's type. If the conversion fails, READSCIMSETTINGS catches the
    ''' error and keeps the old value.
    ''' </summary>
    Public Function EvaluateRead(ByVal TextYesNo)
        Select Case TextYesNo
            Case "Yes"
                Return True
            Case "No"
                Return False
            Case Else
                Return TextYesNo

        End Select

    End Function
End Module

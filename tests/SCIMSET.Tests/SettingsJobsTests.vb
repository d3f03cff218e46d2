Imports System.IO
Imports Xunit
Imports SCIMSET
Imports WinForms = System.Windows.Forms

''' <summary>
''' xUnit builds a new instance for each test, so each test gets its own Folder, and Dispose deletes
''' it with everything in it.
''' </summary>
Public Class SettingsJobsTests
    Implements IDisposable

    ''' <summary>
    ''' The trailing separator lets the tests join file names by plain concatenation.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "scimset-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>A settings object as the window saves it, with its settings folder here.</summary>
    Private Function NewSettings() As SCIMSettings
        Dim s As New SCIMSettings With {.AppSettingsFolder = Folder}
        ' The only material points at the same Type object held in MaterialTypeList, so saving and
        ' loading can keep that link.
        s.MaterialTypeList = New ObservableCollection(Of scWCFCommonIntf.Old_CommonClasses.Type) From {New scWCFCommonIntf.Old_CommonClasses.Type With {.Name = "MELAMINE"}}
        s.MaterialList = New ObservableCollection(Of Materials) From {New Materials With {.MatName = "WHITE 3/4", .MatType = s.MaterialTypeList(0)}}
        s.Holes = New ObservableCollection(Of HoleColors) From {New HoleColors With {.Diameter = 0.197, .Tolerance = 0.001, .BGColor = "#FFFF0000"}}
        s.BevelAngles = New ObservableCollection(Of BevelColors) From {New BevelColors With {.Angle = 45, .AngTolerance = 0.5, .LayerOverride = "BEVEL45"}}
        Return s
    End Function

    <Fact>
    Public Sub SettingsXmlLoadsIntoTheViewModelLists()
        Dim s = NewSettings()
        ' A filter saved without its field, a mapping saved with only its field, a custom property.
        s.PartFilters.Add(New PartFiltering With {.Filter = "LABEL 10", .Value = "DOOR", .Include = True})
        s.PropertyMapping.Add(New PartPropertyMapping With {.BraviNorProperty = "LABEL 1", .CBF = New ComboBoxField With {.Name = "FINISH"}})
        s.Properties.Add(New ComboBoxField With {.Name = "VENDOR"})
        Dim file = Folder & "Settings.xml"
        ' Writes the settings as Settings.xml, the file that Initialize reads next.
        Call New SettingsSerializer().SerializeConfiguration(file, s)

        Dim vm As New VM
        vm.Initialize(file)

        Assert.Equal("WHITE 3/4", vm.Settings.MaterialList(0).MatName)
        Assert.Equal(0.197, vm.Settings.Holes(0).Diameter)
        Assert.Equal(45.0, vm.Settings.BevelAngles(0).Angle)
        ' The filter gets a field named after its text; the mapping gets its part property from its field.
        Assert.Equal("LABEL 10", vm.PartFilters(0).CBF.Name)
        Assert.Equal("FINISH", vm.PropertyMapping(0).PartProperty)
        ' This is the same collection, so rows edited through the view model change the settings
        ' object.
        Assert.Same(vm.Settings.PartFilters, vm.PartFilters)
        ' Both pick lists hold saved names, the defaults and the custom properties once each, in natural order.
        Dim names = vm.Filters.Select(Function(f) f.Name).ToList()
        Assert.Equal(names.Distinct().Count(), names.Count)
        Assert.Contains("VENDOR", names)
        ' Natural order puts LABEL 2 before LABEL 10, which plain character order would reverse
        ' because "1" sorts before "2".
        Assert.True(names.IndexOf("LABEL 2") < names.IndexOf("LABEL 10"))
        ' The second pick list holds the mapping's field name as well as default names such as
        ' KEYWORDS.
        Assert.Contains("FINISH", vm.Filters2.Select(Function(f) f.Name))
        Assert.Contains("KEYWORDS", vm.Filters2.Select(Function(f) f.Name))
    End Sub

    <Fact>
    Public Sub AMappingWithOnlyItsLabelAndAFilterNameSavedTwiceLoad()
        Dim s = NewSettings()
        ' A filter name in mixed case used by two rows, and a mapping row given only its label.
        s.PartFilters.Add(New PartFiltering With {.Filter = "Finish", .Value = "OAK", .Include = True})
        s.PartFilters.Add(New PartFiltering With {.Filter = "Finish", .Value = "ASH", .Include = False})
        s.PropertyMapping.Add(New PartPropertyMapping With {.BraviNorProperty = "LABEL 3"})
        Dim file = Folder & "Settings.xml"
        Call New SettingsSerializer().SerializeConfiguration(file, s)

        Dim vm As New VM
        vm.Initialize(file)

        ' Two filter rows that share "Finish" give one pick-list entry.
        Assert.Equal(1, vm.Filters.Where(Function(f) f.Name = "Finish").Count())
        ' A mapping row with only its label still loads, and keeps that label.
        Assert.Equal("LABEL 3", vm.PropertyMapping.Single().BraviNorProperty)
        Assert.Contains("KEYWORDS", vm.Filters2.Select(Function(f) f.Name))
    End Sub

    <Fact>
    Public Sub EditedListsAreSavedBackAndReadAgain()
        Dim file = Folder & "Settings.xml"
        Call New SettingsSerializer().SerializeConfiguration(file, NewSettings())
        Dim vm As New VM
        vm.Initialize(file)
        ' Edits made in the grids, as the window hands its lists to a new settings object in GenerateXML.
        vm.Mats = vm.Settings.MaterialList
        vm.TypeList = vm.Settings.MaterialTypeList
        vm.Holes = vm.Settings.Holes
        vm.BevelAngles = vm.Settings.BevelAngles
        Dim birch As New scWCFCommonIntf.Old_CommonClasses.Type With {.Name = "BIRCH"}
        vm.TypeList.Add(birch)
        ' The new material refers to the birch Type object added to the type list, which the
        ' reload checks through MatType.Name.
        vm.Mats.Add(New Materials With {.MatName = "BIRCH 18", .MatType = birch})
        vm.Holes.RemoveAt(0)
        vm.Holes.Add(New HoleColors With {.Diameter = 0.315, .Tolerance = 0.002, .BGColor = "#FF00FF00"})
        vm.BevelAngles(0).Angle = 30
        vm.PartFilters.Add(New PartFiltering With {.Filter = "MATERIAL", .CBF = New ComboBoxField With {.Name = "MATERIAL"}, .Value = "GLASS", .Include = False})
        vm.PropertyMapping.Add(New PartPropertyMapping With {.BraviNorProperty = "LABEL 2", .PartProperty = "EDGE", .CBF = New ComboBoxField With {.Name = "EDGE"}})
        ' Only these lists are set; every other setting keeps the value a new SCIMSettings starts
        ' with.
        Dim saved As New SCIMSettings With {.AppSettingsFolder = Folder, .MaterialList = vm.Mats, .MaterialTypeList = vm.TypeList,
                                            .Holes = vm.Holes, .BevelAngles = vm.BevelAngles, .PartFilters = vm.PartFilters,
                                            .PropertyMapping = vm.PropertyMapping}
        Call New SettingsSerializer().SerializeConfiguration(file, saved)

        Dim again As New VM
        again.Initialize(file)
        ' The types come back in the order they were saved: MELAMINE, then BIRCH.
        Assert.Equal({"MELAMINE", "BIRCH"}, again.Settings.MaterialTypeList.Select(Function(t) t.Name))
        Assert.Equal("BIRCH", again.Settings.MaterialList(1).MatType.Name)
        ' RemoveAt and Add leave a single hole, of diameter 0.315.
        Assert.Equal(0.315, again.Settings.Holes.Single().Diameter)
        Assert.Equal(30.0, again.Settings.BevelAngles(0).Angle)
        ' NewSettings adds no filter, so the GLASS row is the only one, saved with Include False.
        Assert.False(again.PartFilters.Single().Include)
        Assert.Equal("EDGE", again.PropertyMapping.Single().PartProperty)
        Assert.Contains("EDGE", again.Filters2.Select(Function(f) f.Name))
    End Sub

    <Fact>
    Public Sub ANamedSettingsFileSavesAndLoadsByItsName()
        Dim s = NewSettings()
        s.SettingsFileName = "SHOP A"
        s.CubeLimit = 12.5
        Dim named = Folder & s.SettingsFileName & ".xml"
        Call New SettingsSerializer().SerializeConfiguration(named, s)
        ' Saving again over the same name replaces the file.
        s.CubeLimit = 14
        ' The second save to the same name replaces the file, so 14 is read back rather than 12.5.
        Call New SettingsSerializer().SerializeConfiguration(named, s)

        Dim loaded = New SettingsSerializer().DeserializeConfiguration(named)
        Assert.Equal("SHOP A", loaded.SettingsFileName)
        Assert.Equal(14.0, loaded.CubeLimit)
    End Sub

    ''' <summary>A save into a folder that is missing (the settings folder is elsewhere) is shown to the user.</summary>
    <Fact>
    Public Sub ASaveThatFailsIsShown()
        Dim shown As New List(Of String)
        ' A WinForms timer ticks through the message loop, so it still fires while the modal
        ' message box waits. Each tick records every open form's caption and its private
        ' msgbox_text field, then closes the form so the save can return.
        Dim t As New WinForms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f In WinForms.Application.OpenForms.Cast(Of WinForms.Form).ToList()
                                   shown.Add(f.Text & ": " & CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                   f.Close()
                               Next
                           End Sub
        t.Start()
        ' The "Shop" subfolder does not exist, so the write fails.
        Call New SettingsSerializer().SerializeConfiguration(Folder & "Shop/SHOP A.xml", NewSettings())
        t.Stop()
        ' Exactly one dialog appears: caption "Settings Not Saved", then a message naming the
        ' path, followed by the error text.
        Assert.StartsWith("Settings Not Saved: Settings were not saved to " & Folder & "Shop/SHOP A.xml: ", shown.Single())
    End Sub

    <Fact>
    Public Sub FilesThatAreNotSettingsXmlLoadAsNothing()
        Dim ser As New SettingsSerializer
        Dim legacy = Folder & "Settings.scim"
        ' A line-based legacy file, a truncated XML file and a missing file each load as Nothing.
        File.WriteAllText(legacy, "#VERSION" & vbCrLf & "2.0")
        Dim broken = Folder & "Broken.XML"
        File.WriteAllText(broken, "<SCIMSettings><CubeLimit>")
        Assert.Null(ser.DeserializeConfiguration(Folder & "Missing.xml"))
        Assert.Null(ser.DeserializeConfiguration(legacy))
        Assert.Null(ser.DeserializeConfiguration(broken))
        ' The view model then has no settings and no pick lists, and its own lists stay empty.
        Dim vm As New VM
        ' Initialize on an unreadable file leaves Settings and Filters as Nothing, but PartFilters
        ' stays an empty list.
        vm.Initialize(broken)
        Assert.Null(vm.Settings)
        Assert.Null(vm.Filters)
        Assert.Empty(vm.PartFilters)
    End Sub

    <Fact>
    Public Sub NamesSortByTheNumbersInThem()
        Dim c As New AlphanumericComparer
        ' Nothing sorts first, and case is ignored. "LABEL 1" sorts before "LABEL 1A", and the
        ' number parts compare by value, so "label 2" comes before "LABEL 10".
        Dim sorted = {"LABEL 10", "label 2", "KEYWORDS", Nothing, "LABEL 1", "LABEL 1A"}.OrderBy(Function(n) n, c).ToArray()
        Assert.Equal({Nothing, "KEYWORDS", "LABEL 1", "LABEL 1A", "label 2", "LABEL 10"}, sorted)
    End Sub

    ''' <summary>Bindings follow these rows by the names their setters raise.</summary>
    <Fact>
    Public Sub RowSettersRaiseTheirOwnPropertyNames()
        For Each row As ComponentModel.INotifyPropertyChanged In {New IntervalSegment, New CutoutMinMax}
            Dim raised As New List(Of String)
            AddHandler row.PropertyChanged, Sub(o, e) raised.Add(e.PropertyName)
            For Each p In row.GetType().GetProperties()
                raised.Clear()
                ' Strings are set to "X" and value types to their default instance. Each setter
                ' must raise exactly one event, named after its own property.
                p.SetValue(row, If(p.PropertyType Is GetType(String), CObj("X"), Activator.CreateInstance(p.PropertyType)))
                Assert.Equal({p.Name}, raised)
            Next
        Next
    End Sub

End Class

' Builds the view model for the settings window from an XML settings file. The constructor calls
' Initialize with Settings.xml under AppSettingsFolder. Initialize loads SCIMSettings through
' SettingsSerializer and fills the shared category and include/exclude lists. Only if loading
' succeeded does it then build two combo-box option lists. Filters merges part-filter names,
' default names and Settings.Properties. Filters2 merges mapping property names with the same
' defaults and properties. Each list drops case-insensitive duplicates, keeps the first
' occurrence, and is sorted with AlphanumericComparer. Setters raise PropertyChanged, so bound
' controls refresh when a collection is replaced.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.IO

Namespace SCIMSET
Public Class VM
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' These field initializers run before the constructor body, so AppSettingsFolder is already
    ''' set when New builds the settings path from it.
    ''' </summary>
    Public AppFolder As String = "C:\Program Files\BraviNor.com, Inc\Solid-CIM3D\"
    Public AppSettingsFolder As String = "C:\Users\Public\Documents\BraviNor.Com\Solid-CIM3D\"

    Public Property Settings As SCIMSettings
    Dim DefaultProperties As List(Of ComboBoxField)

    Public Property Mats As New ObservableCollection(Of Materials)
    Public Property TypeList As New ObservableCollection(Of scWCFCommonIntf.Old_CommonClasses.Type)
    Public Property NameList As New List(Of String)
    Public Property Holes As New ObservableCollection(Of HoleColors)
    Public Property BevelAngles As New ObservableCollection(Of BevelColors)

    ''' <summary>
    ''' Shared, so every VM instance sees the lists built by the most recent Initialize call on any
    ''' instance.
    ''' </summary>
    Public Shared Property ZALRELIO_Categories As ObservableCollection(Of ComboBoxField)
    Public Shared Property IncludeExclude As ObservableCollection(Of Field)

    Private _Filters As ObservableCollection(Of ComboBoxField)
    Public Property Filters As ObservableCollection(Of ComboBoxField)
        Get
            Return _Filters
        End Get
        Set(value As ObservableCollection(Of ComboBoxField))
            _Filters = value
            OnPropertyChanged("Filters")
        End Set
    End Property

    Private _Filters2 As ObservableCollection(Of ComboBoxField)
    Public Property Filters2 As ObservableCollection(Of ComboBoxField)
        Get
            Return _Filters2
        End Get
        Set(value As ObservableCollection(Of ComboBoxField))
            _Filters2 = value
            OnPropertyChanged("Filters2")
        End Set
    End Property

    Private _PropertyMapping As New ObservableCollection(Of PartPropertyMapping)
    Private Property _PartFilters As New ObservableCollection(Of PartFiltering)

    Sub New()
        ' If the file is missing or unreadable, Settings stays Nothing. Filters and Filters2 then
        ' stay Nothing, while PartFilters and PropertyMapping keep their empty initial
        ' collections.
        Initialize(AppSettingsFolder & "Settings.xml")
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property PartFilters As ObservableCollection(Of PartFiltering)
        Get
            Return _PartFilters
        End Get
        Set(value As ObservableCollection(Of PartFiltering))
            _PartFilters = value
            OnPropertyChanged("PartFilters")
        End Set
    End Property

    Public Property PropertyMapping As ObservableCollection(Of PartPropertyMapping)
        Get
            Return _PropertyMapping
        End Get
        Set(value As ObservableCollection(Of PartPropertyMapping))
            _PropertyMapping = value
            OnPropertyChanged("PropertyMapping")
        End Set
    End Property

    Public Sub Initialize(SettingsFile As String)
        Dim ser As New SettingsSerializer
        ' A file that exists but fails to parse also leaves Settings as Nothing, because the
        ' serializer returns Nothing on error.
        If File.Exists(SettingsFile) Then
            Settings = ser.DeserializeConfiguration(SettingsFile)
        End If
        ZALRELIO_Categories = New ObservableCollection(Of ComboBoxField)
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 1"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 2"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 3"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 4"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 5"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 6"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 7"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 8"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 9"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 10"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 11"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 12"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 13"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 14"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 15"})
        ZALRELIO_Categories.Add(New ComboBoxField With {.Name = "LABEL 16"})

        IncludeExclude = New ObservableCollection(Of Field)
        ' IsCustomProp carries the choice here: True for Include Part, False for Exclude Part.
        IncludeExclude.Add(New Field With {.Name = "Include Part", .IsCustomProp = True})
        IncludeExclude.Add(New Field With {.Name = "Exclude Part", .IsCustomProp = False})

        ' Rebuilt on each call: three fixed names followed by the same sixteen LABEL names used in
        ' ZALRELIO_Categories.
        DefaultProperties = New List(Of ComboBoxField)()
        DefaultProperties.Add(New ComboBoxField With {.Name = "KEYWORDS"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "PART NAME"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "MATERIAL"})


        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 1"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 2"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 3"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 4"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 5"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 6"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 7"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 8"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 9"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 10"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 11"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 12"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 13"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 14"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 15"})
        DefaultProperties.Add(New ComboBoxField With {.Name = "LABEL 16"})

        If Settings IsNot Nothing Then

            'FOR PART FILTERING TAB
            Filters = New ObservableCollection(Of ComboBoxField)
            ' Part filters are added first, so on a case-insensitive name clash their
            ' ComboBoxField objects take the place of the matching default or property.
            For Each eachPartFilter In Settings.PartFilters
                If eachPartFilter.CBF Is Nothing Then
                    ' A saved filter without a ComboBoxField gets one named after its Filter text.
                    ' This writes into the loaded settings object.
                    eachPartFilter.CBF = New ComboBoxField With {.Name = eachPartFilter.Filter}
                End If
                ' Names are compared upper-cased. For example, a part filter named "Material"
                ' blocks the later default "MATERIAL".
                If Not Filters.Where(Function(n) n.Name.ToUpper = eachPartFilter.CBF.Name.ToUpper).Any Then
                    Filters.Add(eachPartFilter.CBF)
                End If
            Next

            For Each eachDefault In DefaultProperties 'Input Column
                If Not Filters.Where(Function(n) n.Name.ToUpper = eachDefault.Name.ToUpper).Any Then
                    Filters.Add(eachDefault)
                End If
            Next

            For Each eachProp In Settings.Properties 'Input Column
                If Not Filters.Where(Function(n) n.Name.ToUpper = eachProp.Name.ToUpper).Any Then
                    Filters.Add(eachProp)
                End If
            Next
            ' The sort splits digit runs out, so "LABEL 2" comes before "LABEL 10". Assigning a
            ' new collection raises PropertyChanged for Filters again.
            Filters = New ObservableCollection(Of ComboBoxField)(Filters.OrderBy(Function(n) n.Name, New AlphanumericComparer))

            PartFilters = Settings.PartFilters


            'FOR PROPERTY MAPPING TAB
            Dim mcbf As ComboBoxField

            Filters2 = New ObservableCollection(Of ComboBoxField)

            ' A mapping with a PartProperty contributes a new ComboBoxField of that name. One
            ' without a PartProperty falls back to its own CBF and, when the CBF has a non-empty
            ' name, copies that name into PartProperty.
            For Each eachPropMap In Settings.PropertyMapping
                ' VB treats Nothing as equal to "", so each test alone already matches a missing
                ' value. A mapping with no CBF in this branch adds nothing to the list.
                If eachPropMap.PartProperty Is Nothing Or eachPropMap.PartProperty = "" Then
                    ' Skipped entries are only left out of Filters2; they still remain in the
                    ' collection assigned to PropertyMapping below.
                    If eachPropMap.CBF Is Nothing Then Continue For
                    If eachPropMap.CBF.Name <> "" Then
                        eachPropMap.PartProperty = eachPropMap.CBF.Name
                    End If
                    ' The CBF object itself is offered even when its name is empty.
                    mcbf = eachPropMap.CBF
                Else
                    mcbf = New ComboBoxField With {.Name = eachPropMap.PartProperty}
                End If
                If Not Filters2.Where(Function(n) n.Name.ToUpper = mcbf.Name.ToUpper).Any Then
                    Filters2.Add(mcbf)
                End If

            Next


            ' Defaults and properties come after the mappings, so a mapped name such as "label 3"
            ' keeps its own casing over "LABEL 3".
            For Each eachDefault In DefaultProperties 'Input Column
                If Not Filters2.Where(Function(n) n.Name.ToUpper = eachDefault.Name.ToUpper).Any Then
                    Filters2.Add(eachDefault)
                End If
            Next

            For Each eachProp In Settings.Properties 'Input Column
                If Not Filters2.Where(Function(n) n.Name.ToUpper = eachProp.Name.ToUpper).Any Then
                    Filters2.Add(eachProp)
                End If
            Next

            ' Same ordering as Filters. For example, "LABEL 9", "LABEL 10" and "MATERIAL" sort in
            ' that order.
            Filters2 = New ObservableCollection(Of ComboBoxField)(Filters2.OrderBy(Function(n) n.Name, New AlphanumericComparer))
            PropertyMapping = Settings.PropertyMapping
        End If

    End Sub
End Class

''' <summary>
''' Orders strings by splitting each into alternating digit and non-digit runs and comparing them
''' run by run. Numeric runs compare by value, and other runs compare as text ignoring case.
''' </summary>
Public Class AlphanumericComparer
    Implements IComparer(Of String)
    '' custom compare just in case I need to compare alphanumeric strings
    Public Function Compare(x As String, y As String) As Integer Implements System.Collections.Generic.IComparer(Of String).Compare
        Dim r As Integer
        ' Nothing sorts before any string; when both are Nothing, x still counts as the smaller.
        If x Is Nothing Then
            r = -1
        ElseIf y Is Nothing Then
            r = 1
        Else
            Dim regex As Text.RegularExpressions.Regex
            ' Each match is a maximal digit run or a maximal non-digit run. For example, "LABEL
            ' 12" splits into "LABEL " and "12".
            regex = New Text.RegularExpressions.Regex("(\d+)|(\D+)")
            Dim mx As Object
            Dim my As Object
            mx = regex.Matches(x)
            my = regex.Matches(y)
            ' Only the runs both strings share are compared; the first unequal pair decides the
            ' result.
            For i As Integer = 0 To Math.Min(mx.Count, my.Count) - 1
                Dim sx As Object = mx(i).Value
                Dim sy As Object = my(i).Value
                Dim vx As Integer, vy As Integer
                ' Both runs must parse as Integer to compare by value, so "9" is less than "10". A
                ' digit run beyond Integer range fails TryParse and falls through to the text
                ' branch.
                If Integer.TryParse(sx, vx) AndAlso Integer.TryParse(sy, vy) Then
                    Dim cr As Integer

                    ' both values are numeric
                    cr = vx.CompareTo(vy)
                    If cr <> 0 Then
                        Return cr
                    End If
                Else
                    ' compare the values as text
                    Dim cr As Integer

                    ' Mixed or text runs compare ordinally ignoring case, so "abc" and "ABC" tie
                    ' at this step.
                    cr = [String].Compare(sx, sy, StringComparison.OrdinalIgnoreCase)
                    If cr <> 0 Then
                        Return cr
                    End If
                End If
            Next

            ' With every shared run equal, fewer runs sorts first. For example, "A1" is less than
            ' "A1B", and "x07" equals "x7".
            r = mx.Count.CompareTo(my.Count)
        End If
        Return r
    End Function
End Class
End Namespace

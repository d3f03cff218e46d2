''' <summary>
''' Converts an edgeband appearance name and a thickness into a size label. The constructor fills a
''' private dictionary that maps each appearance name to an ordered list of size brackets. IsMatch
''' then looks up the appearance and returns the Output of the first bracket that contains the
''' thickness. An empty string comes back when the name is unknown or no bracket fits. The table is
''' built once per instance and is never changed afterwards.
''' </summary>
Public Class BandingRange

    ''' <summary>
    ''' One size bracket. IsMatch treats both MinSize and MaxSize as inclusive bounds, and Output is
    ''' the text it returns on a hit.
    ''' </summary>
    Private Class EdgebandRange
        Public Property MinSize As Double
        Public Property MaxSize As Double
        Public Property Output As String
    End Class

    ''' <summary>
    ''' An appearance name and its brackets, which are kept in list order because IsMatch takes the
    ''' first bracket that matches.
    ''' </summary>
    Private Class EdgebandAppearance
        Public Property Appearance As String
        Public Property Ranges As List(Of EdgebandRange)
    End Class

    ''' <summary>
    ''' Uses the default string comparer, so lookups are case-sensitive: "3mm_eb" would not find
    ''' "3MM_EB".
    ''' </summary>
    Private Property edgeBandingRanges As Dictionary(Of String, EdgebandAppearance)

    ''' <summary>
    ''' The table must be populated here, before any IsMatch call, or every lookup would miss.
    ''' </summary>
    Public Sub New()
        edgeBandingRanges = New Dictionary(Of String, EdgebandAppearance)()
        PopulateEdgebandRanges()
    End Sub

    ''' <summary>
    ''' Dictionary.Add throws on a duplicate key, so each appearance name may be added only once.
    ''' Brackets step by 0.001, so a thickness such as 0.8755 lies between two brackets and matches
    ''' none.
    ''' </summary>
    Private Sub PopulateEdgebandRanges()
        Dim appearance As EdgebandAppearance
        ' 3MM_EB 
        appearance = New EdgebandAppearance() With {
            .Appearance = "3MM_EB"
        }
        ' Example: a thickness of 1.0 fails the first bracket (above 0.875) and fits the second
        ' (0.876 to 1.125), giving "3mm x 1-1/8".
        Dim ranges As New List(Of EdgebandRange) From {
            New EdgebandRange() With {.MinSize = 0, .MaxSize = 0.875, .Output = "3mm x 15/16"},
            New EdgebandRange() With {.MinSize = 0.876, .MaxSize = 1.125, .Output = "3mm x 1-1/8"},
            New EdgebandRange() With {.MinSize = 1.126, .MaxSize = 1.5, .Output = "3mm x 1-5/16"}
        }
        appearance.Ranges = ranges
        edgeBandingRanges.Add(appearance.Appearance, appearance)

        ' 0.5MM_EB
        appearance = New EdgebandAppearance() With {
            .Appearance = "0.5MM_EB"
        }
        ranges = New List(Of EdgebandRange) From {
            New EdgebandRange() With {.MinSize = 0.000, .MaxSize = 0.875, .Output = "0.5mm x 15/16"},
            New EdgebandRange() With {.MinSize = 0.876, .MaxSize = 1.125, .Output = "0.5mm x 1-1/8"},
            New EdgebandRange() With {.MinSize = 1.126, .MaxSize = 1.5, .Output = "0.5mm x 1-5/16"}
        }
        appearance.Ranges = ranges
        edgeBandingRanges.Add(appearance.Appearance, appearance)

        ' 1.5MM_EB
        appearance = New EdgebandAppearance() With {
            .Appearance = "1.5MM_EB"
        }

        ranges = New List(Of EdgebandRange) From {
            New EdgebandRange() With {.MinSize = 0.000, .MaxSize = 0.875, .Output = "1.5mm x 15/16"},
            New EdgebandRange() With {.MinSize = 0.876, .MaxSize = 1.125, .Output = "1.5mm x 1-1/8"},
            New EdgebandRange() With {.MinSize = 1.126, .MaxSize = 1.5, .Output = "1.5mm x 1-5/16"}
        }
        appearance.Ranges = ranges
        edgeBandingRanges.Add(appearance.Appearance, appearance)

        ' 3MM_WEB
        appearance = New EdgebandAppearance() With {
            .Appearance = "3MM_WEB"
        }

        ranges = New List(Of EdgebandRange) From {
            New EdgebandRange() With {.MinSize = 0.000, .MaxSize = 0.875, .Output = "3mm x 7/8 wood"},
            New EdgebandRange() With {.MinSize = 0.876, .MaxSize = 1.125, .Output = "3mm x 1-1/8 wood"},
            New EdgebandRange() With {.MinSize = 1.126, .MaxSize = 1.5, .Output = "3mm x 1-3/8 wood"}
        }
        appearance.Ranges = ranges
        edgeBandingRanges.Add(appearance.Appearance, appearance)

        ' 0.5MM_WEB
        appearance = New EdgebandAppearance() With {
            .Appearance = "0.5MM_WEB"
        }

        ranges = New List(Of EdgebandRange) From {
            New EdgebandRange() With {.MinSize = 0.000, .MaxSize = 0.875, .Output = "0.5mm x 7/8 wood"},
            New EdgebandRange() With {.MinSize = 0.876, .MaxSize = 1.125, .Output = "0.5mm x 1-1/8 wood"},
            New EdgebandRange() With {.MinSize = 1.126, .MaxSize = 1.5, .Output = "0.5mm x 1-3/8 wood"}
        }
        appearance.Ranges = ranges
        edgeBandingRanges.Add(appearance.Appearance, appearance)

        ' 1.5MM_WEB
        appearance = New EdgebandAppearance() With {
            .Appearance = "1.5MM_WEB"
        }

        ranges = New List(Of EdgebandRange) From {
            New EdgebandRange() With {.MinSize = 0.000, .MaxSize = 0.875, .Output = "1.5mm x 7/8 wood"},
            New EdgebandRange() With {.MinSize = 0.876, .MaxSize = 1.125, .Output = "1.5mm x 1-1/8 wood"},
            New EdgebandRange() With {.MinSize = 1.126, .MaxSize = 1.5, .Output = "1.5mm x 1-3/8 wood"}
        }
        appearance.Ranges = ranges
        edgeBandingRanges.Add(appearance.Appearance, appearance)

        ' SELF_EDGE 
        appearance = New EdgebandAppearance() With {
            .Appearance = "SELF_EDGE"
        }

        ' SELF_EDGE has a single bracket, so any thickness above 0.875 returns an empty string for
        ' it.
        ranges = New List(Of EdgebandRange) From {
            New EdgebandRange() With {.MinSize = 0.000, .MaxSize = 0.875, .Output = "SELF_EDGE"}
        }
        appearance.Ranges = ranges
        edgeBandingRanges.Add(appearance.Appearance, appearance)

        'CB for 3mm

        appearance = New EdgebandAppearance()
        appearance.Appearance = "3MM_CB"
        ' Uses the same brackets and labels as 3MM_EB, so both names give identical results.
        ranges = New List(Of EdgebandRange) From {
            New EdgebandRange() With {.MinSize = 0, .MaxSize = 0.875, .Output = "3mm x 15/16"},
            New EdgebandRange() With {.MinSize = 0.876, .MaxSize = 1.125, .Output = "3mm x 1-1/8"},
            New EdgebandRange() With {.MinSize = 1.126, .MaxSize = 1.5, .Output = "3mm x 1-5/16"}
        }
        appearance.Ranges = ranges
        edgeBandingRanges.Add(appearance.Appearance, appearance)

    End Sub

    Public Function IsMatch(appearance As String, thickness As Double) As String
        Dim eb As EdgebandAppearance
        ' A Nothing appearance makes TryGetValue throw ArgumentNullException, while an unknown
        ' name simply falls through to the empty result.
        If edgeBandingRanges.TryGetValue(appearance, eb) Then
            ' Example: 1.5 matches the last bracket exactly, because the bounds are inclusive. A
            ' thickness of 1.6 or a negative value matches no bracket, and range stays Nothing.
            Dim range As EdgebandRange = eb.Ranges.FirstOrDefault(Function(r) thickness >= r.MinSize AndAlso thickness <= r.MaxSize)
            If range IsNot Nothing Then Return range.Output
        End If
        ' The same empty string is returned for an unknown appearance and for a thickness outside
        ' every bracket, so callers cannot tell the two cases apart.
        Return ""
    End Function

End Class

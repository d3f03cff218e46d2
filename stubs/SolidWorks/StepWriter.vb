' Stand-in for the SolidWorks STEP export: every visible body a BLOCK at its placement, in millimetres, in the
' stand-ins' plain STEP form (stubs/PlainStep): the shape representation lists the bodies in order, their entities come
' last body first (so AutoCAD's import makes the last body first; SCIMCONNECT names a SolidWorks file's solids from its
' last record on).
Namespace SolidWorks.Interop.sldworks

    Friend Class StepWriter

        Friend Shared Sub Write(ByVal fileName As String, ByVal title As String, ByVal bodies As List(Of Body2))
            PlainStep.Write(fileName, False, bodies.Select(Function(b) New PlainStep.Block With {
                .Name = b.Name, .X = b.Min(0) * 1000, .Y = b.Min(1) * 1000, .Z = b.Min(2) * 1000,
                .DX = (b.Max(0) - b.Min(0)) * 1000, .DY = (b.Max(1) - b.Min(1)) * 1000, .DZ = (b.Max(2) - b.Min(2)) * 1000}), True)
        End Sub

    End Class

End Namespace

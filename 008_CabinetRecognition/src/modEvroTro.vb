' Offers a Reset routine and a per-entity export routine that takes the source block record, a new
' database with its block record and layer table, the part, an angled-part list and a
' SolidCIMHost, and hands results back through ByRef flags.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Internal
Imports Autodesk.AutoCAD.Runtime
Imports System.Math


Module modEvroTro

    Public Sub Reset()

    End Sub
    Public Sub ExportEvroTroFeatures(ent As Entity, ByRef bTR2 As BlockTableRecord,
                                         ByRef newDB As Database, ByRef newBTR As BlockTableRecord,
                                         ByRef newLT As LayerTable, ByRef BlockFeature As Boolean,
                                         ByRef AngledPartList As List(Of String), ByRef Part As CabPart, sCIMHost As drareDex.SolidCIMHost,
                                         ByRef Skip As Boolean)

        ' Skip is ByRef, so this clears the caller's own flag on every call; a True the caller set
        ' earlier reads False afterwards.
        Skip = False
    End Sub

End Module

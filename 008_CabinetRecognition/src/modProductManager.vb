Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.BoundaryRepresentation
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime

Module modProductManager

    ''' <summary>
    ''' Returns the same constant string, braces included, on every call rather than one generated
    ''' per install or per run.
    ''' </summary>
    Public ReadOnly Property ApplicationGUID As String
        Get
            Return "{00000000-0000-0000-0000-000000000000}"
        End Get
    End Property
    ''' <summary>
    ''' With no As clause, this property and the version properties after it are typed Object and
    ''' return strings, so callers that need a number must convert.
    ''' </summary>
    Public ReadOnly Property ApplicationVersion()
        Get
            Return "1.0"
        End Get

    End Property
    Public ReadOnly Property ApplicationBuildVersion()
        Get
            Return "5"
        End Get
    End Property
    ''' <summary>
    ''' The four UpdateManager properties each give one version part as separate text: 1, 0, 0 and
    ''' 5, in declaration order.
    ''' </summary>
    Public ReadOnly Property UpdateManagerMajorVersion()
        Get
            Return "1"
        End Get
    End Property
    Public ReadOnly Property UpdateManagerMajorRevisionVersion()
        Get
            Return "0"
        End Get
    End Property
    Public ReadOnly Property UpdateManagerMinorVersion()
        Get
            Return "0"
        End Get
    End Property
    Public ReadOnly Property UpdateManagerMinorRevisionVersion()
        Get
            Return "5"
        End Get
    End Property
    ''' <summary>
    ''' Module properties exist once for the whole add-in, so these flags are shared by every
    ''' document and command.
    ''' </summary>
    Public Property bHandlersAdded As Boolean
    ''' <summary>
    ''' Starts False, like bHandlersAdded, because Boolean properties default to False, and nothing
    ''' in this module sets either.
    ''' </summary>
    Public Property bIsQuiescent As Boolean

End Module

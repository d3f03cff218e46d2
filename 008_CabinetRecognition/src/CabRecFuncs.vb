' Registers the AutoCAD commands that open the SCIM options dialog, the main window and the help
' form. Because the command methods are instance members, AutoCAD creates a CabRecFuncs instance
' per document, so the state properties in the other partials belong to that document.
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.Colors

Public Class CabRecFuncs

    <CommandMethod("SCIMSET")>
    Public Sub SCIMSET()

        Dim options As New ScimOptions
        ' ShowDialog is modal, so the command does not finish until the options dialog closes.
        options.ShowDialog()

    End Sub

    <CommandMethod("SCIM")>
    Public Sub SCIM()

        frmMain.Show()

    End Sub

    <CommandMethod("PRELOADSCIM")>
    Public Sub PRELOADSCIM()

        frmMain.StartForm()

    End Sub

    Public Sub EXITSCIM()

        ' EXITSCIM has no CommandMethod attribute; it clears the cached lists before hiding
        ' frmMain, so any later use of them finds Nothing.
        LocalPartsList = Nothing
        LocalAssembliesList = Nothing
        LocalProductPartList = Nothing

        frmMain.Hide()

    End Sub

    <CommandMethod("SCIMHELP")>
    Public Sub SCIMHELP()

        helpform.Show()

    End Sub

    <CommandMethod("SCIMPDF")>
    Public Sub SCIMPDF()

    End Sub

    <CommandMethod("SCSW")>
    Public Sub SCSW()

    End Sub

    <CommandMethod("SCIM360")>
    Public Sub SCIM360()

    End Sub

    <CommandMethod("SCIMCONNECT")>
    Public Sub SCIMCONNECT()

    End Sub

    <CommandMethod("SCIMEX")>
    Public Sub SCIMEX()

    End Sub

    <CommandMethod("OB")>
    Public Sub OB()

    End Sub

    <CommandMethod("SCFC")>
    Public Sub SCFC()

    End Sub

    <CommandMethod("SCP")>
    Public Sub SCP()

    End Sub

    <CommandMethod("FV")>
    Public Sub FV()

    End Sub

    <CommandMethod("SV")>
    Public Sub SV()

    End Sub

    ''' <summary>
    ''' NoInternalLock stops AutoCAD from locking the document for this command, so any database
    ''' write needs an explicit lock.
    ''' </summary>
    <CommandMethod("_SCIMRESTOREASSEMBLYVIEW", CommandFlags.NoInternalLock)>
    Public Sub SCIMRestoreAssemblyView()


    End Sub

    <CommandMethod("CRECWAITFORFILE", CommandFlags.NoInternalLock)>
    Public Sub WaitForFileToExist()


    End Sub

End Class

' Start example for the Revit stand-in: opens a small cabinet document made by code, calls the add-in's
' OnStartup, then Execute of the command given (a button text or a command class name).
' Usage: RevitHost.exe <button text or command class, e.g. SCIMHelpCommand> [add-in dll]
Imports System.Reflection
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Module Program

    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.WriteLine("Usage: RevitHost.exe <button text or command class> [add-in dll]")
            Return 2
        End If
        Dim addIn = Assembly.LoadFrom(If(args.Length > 1, args(1), IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SCIMConnect.dll")))
        Dim controlled As New UIControlledApplication
        Dim appType = addIn.GetTypes().First(Function(t) GetType(IExternalApplication).IsAssignableFrom(t))
        Try
            Dim r = CType(Activator.CreateInstance(appType), IExternalApplication).OnStartup(controlled)
            Console.WriteLine("OnStartup: " & r.ToString)
        Catch ex As Exception
            Console.WriteLine("OnStartup failed: " & ex.GetBaseException.Message)
        End Try
        Dim className = args(0)
        For Each p In controlled.Panels
            For Each b As PushButton In p.Items
                Console.WriteLine("button " & b.ItemText.Trim & " -> " & b.ClassName)
                If b.ItemText.Trim.Equals(args(0).Trim, StringComparison.OrdinalIgnoreCase) Then className = b.ClassName
            Next
        Next
        Dim cmdType = If(addIn.GetType(className, False, True), addIn.GetTypes().FirstOrDefault(Function(t) t.Name.Equals(className, StringComparison.OrdinalIgnoreCase)))
        If cmdType Is Nothing Then
            Console.WriteLine("no such command: " & args(0))
            Return 1
        End If
        Dim uiapp As New UIApplication With {.ActiveUIDocument = New UIDocument(SampleCabinet())}
        Dim message As String = ""
        Dim result As Result
        Try
            result = CType(Activator.CreateInstance(cmdType), IExternalCommand).Execute(New ExternalCommandData(uiapp), message, New ElementSet)
        Catch ex As Exception
            ' What Revit does with an exception out of a command: report it as failed.
            Console.WriteLine(className & " failed: " & ex.Message)
            Return 1
        End Try
        Console.WriteLine(className & ": " & result.ToString & If(message <> "", " " & message, ""))
        Return If(result = Result.Succeeded, 0, 1)
    End Function

    ''' <summary>A cabinet of parts (sizes in feet): two marked sides, an unmarked top and back, and an air gap.</summary>
    Function SampleCabinet() As Document
        Dim doc As New Document("Cabinet")
        Dim maple = doc.Add(New Material With {.Name = "Maple 3/4"})
        Dim birch = doc.Add(New Material With {.Name = "Birch 1/4"})
        Dim air = doc.Add(New Material With {.Name = "Air"})
        Dim left = doc.Add(New Part With {.Name = "Part", .MaterialId = maple.Id, .DX = 0.0625, .DY = 1.9375, .DZ = 2.5})
        left.SetParameter("Mark", "Left Side")
        Dim right = doc.Add(New Part With {.Name = "Part", .MaterialId = maple.Id, .X = 2.9375, .DX = 0.0625, .DY = 1.9375, .DZ = 2.5})
        right.SetParameter("Mark", "Right Side")
        doc.Add(New Part With {.Name = "Part", .MaterialId = maple.Id, .X = 0.0625, .Z = 2.4375, .DX = 2.875, .DY = 1.9375, .DZ = 0.0625})
        doc.Add(New Part With {.Name = "Part", .MaterialId = birch.Id, .X = 0.0625, .Y = 1.9167, .DX = 2.875, .DY = 0.0208, .DZ = 2.4375})
        doc.Add(New Part With {.Name = "Part", .MaterialId = air.Id, .X = 0.0625, .Y = 0.0625, .DX = 2.875, .DY = 1.8, .DZ = 0.01})
        Return doc
    End Function

End Module

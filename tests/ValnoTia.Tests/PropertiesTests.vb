Imports MySqlConnector
Imports Xunit

''' <summary>
''' The Manufacturing Properties button (MfgPropertiesCmd): material codes read from the database the code reads
''' (the active database named under DBManager, on this machine), listed and filtered in frmmProperties, and the
''' chosen code written into the parts' Stock Number.
''' </summary>
Public Class PropertiesTests

    ''' <summary>Three material rows of the test's own (codes VTQ-...), removed again afterwards.</summary>
    Private NotInheritable Class MaterialRows
        Implements IDisposable
        Private ReadOnly _connection As String
        Private Const RouterCim As String = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\Router-CIM"
        Private ReadOnly _appFolder As Object = Microsoft.Win32.Registry.GetValue(RouterCim, "AppFolder", Nothing)
        Private ReadOnly _workFolder As Object = Microsoft.Win32.Registry.GetValue(RouterCim, "ZALRELIOWorkLoc", Nothing)

        Public Sub New()
            ' 010 opens the database with its program folder (AppFolder) in reach: one of the test's own
            Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "ValnoTia.Tests", Guid.NewGuid().ToString("N"))
            IO.Directory.CreateDirectory(IO.Path.Combine(folder, "ncpost"))
            Microsoft.Win32.Registry.SetValue(RouterCim, "AppFolder", folder)
            ' the work folder an install names (010 keeps Machines.XML there), a file of the current folder here
            Microsoft.Win32.Registry.SetValue(RouterCim, "ZALRELIOWorkLoc", "C:\zalrelio_work")
            Dim key = "HKEY_CURRENT_USER\Software\BRAVINOR.COM\Applications\DBManager"
            _connection = CStr(Microsoft.Win32.Registry.GetValue(key & "\ConnectionStrings", CStr(Microsoft.Win32.Registry.GetValue(key, "dbActiveDatabase", "")), ""))
            Run("DELETE FROM Material WHERE MatCode LIKE @prefix", "@prefix", "VTQ-%")
            For Each row In {({"Maple 3/4", "VTQ-MAP-075", "0.75"}), ({"Maple 1/2", "VTQ-MAP-050", "0.5"}), ({"Birch 1/2", "VTQ-BIR-050", "0.5"})}
                Run("INSERT INTO Material (MatDesc, MatCode, Thickness) VALUES (@desc, @code, @thickness)", "@desc", row(0), "@code", row(1), "@thickness", row(2))
            Next
        End Sub

        Private Sub Run(sql As String, ParamArray nameValues As String())
            Using conn As New MySqlConnection(_connection), cmd As New MySqlCommand(sql, conn)
                For i = 0 To nameValues.Length - 1 Step 2
                    cmd.Parameters.AddWithValue(nameValues(i), nameValues(i + 1))
                Next
                conn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _appFolder IsNot Nothing Then Microsoft.Win32.Registry.SetValue(RouterCim, "AppFolder", _appFolder)
            If _workFolder IsNot Nothing Then Microsoft.Win32.Registry.SetValue(RouterCim, "ZALRELIOWorkLoc", _workFolder)
            Run("DELETE FROM Material WHERE MatCode LIKE @prefix", "@prefix", "VTQ-%")
        End Sub
    End Class

    ''' <summary>Reads the codes as the command does before it opens the dialog, then loads the dialog.</summary>
    Private Shared Function OpenDialog() As frmmProperties
        Dim ok As Object = Nothing
        Assert.Empty(Workbench.MessagesOf(Sub() ok = Workbench.CallOn("PublicFunctions", "GetZalrelioMatCodes")))
        Assert.True(CBool(ok))
        Dim form As New frmmProperties
        form.Show()
        Return form
    End Function

    Private Shared Function Filter(form As frmmProperties, material As String, code As String, thickness As String) As List(Of String)
        Workbench.Control(Of ComboBox)(form, "cboMaterial").Text = material
        Workbench.Control(Of ComboBox)(form, "cboCode").Text = code
        Workbench.Control(Of ComboBox)(form, "cboThickness").Text = thickness
        Workbench.Control(Of Button)(form, "btnUpdate").PerformClick()
        Return Workbench.Control(Of DataGridView)(form, "gvMatCodes").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("MatCode").Value)).Where(Function(c) c IsNot Nothing AndAlso c.StartsWith("VTQ-")).ToList()
    End Function

    Private Shared Function Stock(w As Workbench, part As String) As String
        Return CStr(w.Part(part).PropertySets("Design Tracking Properties")("Stock Number").Value)
    End Function

    <Fact>
    Public Sub Properties_ListsCodesFromTheDatabase_FiltersThem_AndWritesTheChosenCodeIntoMatchingParts()
        Using rows As New MaterialRows, w As New Workbench, form = OpenDialog()
            Assert.Equal({"VTQ-BIR-050", "VTQ-MAP-050", "VTQ-MAP-075"}, Filter(form, "All", "All", "All"))
            Assert.Equal({"VTQ-MAP-050", "VTQ-MAP-075"}, Filter(form, "maple", "vtq-map", "All"))
            Assert.Equal({"VTQ-MAP-075"}, Filter(form, "All", "VTQ", "0.7500"))

            ' A double-click on the row takes its code; Apply writes it into the Maple parts 0.75 in thick.
            Dim grid = Workbench.Control(Of DataGridView)(form, "gvMatCodes")
            Dim rowIndex = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("MatCode").Value) = "VTQ-MAP-075").Index
            Workbench.CallOn(form, "gvMatCodes_CellDoubleClick", grid, New DataGridViewCellEventArgs(2, rowIndex))
            Assert.Equal("VTQ-MAP-075", Workbench.Control(Of TextBox)(form, "txtMatCode").Text)
            Workbench.Control(Of ComboBox)(form, "cboMaterial").Text = "Maple"
            Workbench.Control(Of Button)(form, "btnApply").PerformClick()

            Assert.Equal({"VTQ-MAP-075", "VTQ-MAP-075", "", "BIR-050", "BIR-025"}, {"Side.ipt", "Top.ipt", "Plain.ipt", "Front.ipt", "Bottom.ipt"}.Select(Function(p) Stock(w, p)))
            Assert.Equal("Part Thickness = 0.7500", w.Part("Side.ipt").PropertySets("Inventor Summary Information")("Comments").Value)
        End Using
    End Sub

    <Fact>
    Public Sub Properties_ApplyWithAnEmptyThicknessBox_WritesTheCodeIntoThePartsOfTheMaterial()
        Using rows As New MaterialRows, w As New Workbench, form = OpenDialog()
            Workbench.Control(Of TextBox)(form, "txtMatCode").Text = "VTQ-MAP-050"
            ' An empty thickness box lists every thickness, as All does.
            Assert.Equal({"VTQ-MAP-050", "VTQ-MAP-075"}, Filter(form, "Maple", "All", ""))
            Workbench.Control(Of Button)(form, "btnApply").PerformClick()

            Assert.Equal({"VTQ-MAP-050", "VTQ-MAP-050", "", "BIR-050", "BIR-025"}, {"Side.ipt", "Top.ipt", "Plain.ipt", "Front.ipt", "Bottom.ipt"}.Select(Function(p) Stock(w, p)))
        End Using
    End Sub

    <Fact>
    Public Sub Properties_EmptyFilterKeepsEveryCode_AndAPartWithoutPropertiesTakesTheCode()
        Using rows As New MaterialRows, w As New Workbench, form = OpenDialog()
            Assert.Equal({"VTQ-BIR-050", "VTQ-MAP-050", "VTQ-MAP-075"}, Filter(form, "", "", ""))

            Workbench.Control(Of TextBox)(form, "txtMatCode").Text = "vtq-bir-050"
            Filter(form, "All", "All", "All")
            Workbench.Control(Of Button)(form, "btnApply").PerformClick()

            ' Plain has no stock number and no labels: it qualifies like the rest, and gets its thickness note.
            Assert.Equal("VTQ-BIR-050", Stock(w, "Plain.ipt"))
            Assert.Equal("Part Thickness = 0.5000", w.Part("Plain.ipt").PropertySets("Inventor Summary Information")("Comments").Value)
            Assert.Equal("VTQ-BIR-050", Stock(w, "Bottom.ipt"))
        End Using
    End Sub

End Class

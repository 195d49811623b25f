Imports WindowsApplication1

' The tests set the registry values they read, under this user's key for the host program.
Public Class SettingsManagerTests

    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so each test gets its own fresh temp folder. It
    ''' ends in "/", and the expected paths then join on "\", as the asserts show.
    ''' </summary>
    Private ReadOnly root As String = IO.Path.GetTempPath() & IO.Path.GetRandomFileName() & "/"

    ' Sets the storage root that Form1_Load reads, then shows the window so that its Load runs.
    Private Shared Function loaded(ByVal main As Form1, ByVal storageRoot As String) As Form1
        ' The root goes under Software\PocketFMS, apart from the Software\WAD\PocketFMS key that
        ' holds the settings sections.
        Registry.CurrentUser.CreateSubKey("Software\PocketFMS").SetValue("PocketFMSUserStorageRoot", storageRoot)
        main.Show()
        Return main
    End Function

    ' Makes the section afresh with these names and values. The key is closed, so that the
    ' regedit stand-in, another process, reads them.
    Private Shared Sub section(ByVal name As String, ByVal ParamArray namesAndValues() As Object)
        ' Passing False lets a first run, where the section doesn't exist yet, go ahead without an
        ' exception, and values left by an earlier test are removed.
        Registry.CurrentUser.DeleteSubKeyTree("Software\WAD\PocketFMS\" & name, False)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\WAD\PocketFMS\" & name)
            ' Arguments pair up as name, value. SetValue picks the kind from the type: an Integer
            ' becomes a DWORD, a String a string and a Byte() binary. For example, ("WxColors",
            ' "Color1", 255) exports as dword:000000ff.
            For i As Integer = 0 To namesAndValues.Length - 1 Step 2
                key.SetValue(namesAndValues(i), namesAndValues(i + 1))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub StartPicksTheSettingsPathsFromTheStorageRoot()
        Dim main As Form1 = loaded(New Form1, root)
        Assert.Equal(0, main.isStick)
        Assert.Equal(root & "PocketFMS\ExternalAppStorage\DisplaySettings\", main.settingsFoldername)
        Assert.True(IO.Directory.Exists(main.settingsFoldername))
        ' A root ending in PocketFMSonU3/ is expected to count as a stick. The settings folder is
        ' still the root as given plus the same relative path.
        Dim stick As Form1 = loaded(New Form1, root & "PocketFMSonU3/")
        Assert.True(stick.isStick > 0)
        Assert.Equal(root & "PocketFMSonU3/PocketFMS\ExternalAppStorage\DisplaySettings\", stick.settingsFoldername)
        Assert.True(IO.Directory.Exists(stick.settingsFoldername))
    End Sub

    <Fact>
    Public Sub BackupWritesTheSettingsKey()
        section("GPS", "Port", "COM3")
        section("WxColors", "Color1", 255)
        Dim main As Form1 = loaded(New Form1, root)
        ' The backup covers every section. Each assert checks a section header followed straight
        ' by its first value, ignoring case.
        main.Settings2File(main.settingsFoldername & "backup.reg")
        Dim text As String = IO.File.ReadAllText(main.settingsFoldername & "backup.reg")
        Assert.Contains("[HKEY_CURRENT_USER\Software\WAD\PocketFMS\GPS]" & vbCrLf & """Port""=""COM3""", text, StringComparison.OrdinalIgnoreCase)
        Assert.Contains("[HKEY_CURRENT_USER\Software\WAD\PocketFMS\WxColors]" & vbCrLf & """Color1""=dword:000000ff", text, StringComparison.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub ExportKeepsOnlyTheNamedSectionsWithoutPrivateOrWrappedValues()
        section("GPS", "Port", "COM3")
        section("Unlisted", "Kept", "no")
        section("Settings", "Units", "Metric", "DatapathRoot", "C:\Data\", "WindowPlacement", New Byte(39) {}, "ZoomLevel", 5, "UserFullname", "Pilot")
        Dim main As Form1 = loaded(New Form1, root)
        Dim exportFilename As String = main.settingsFoldername & "export.reg"
        ' The file that the save dialog names.
        GetType(Form1).GetField("settingsFilename", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(main, exportFilename)
        ' The full dump supplies the expected Units and ZoomLevel lines, so the test doesn't fix
        ' their format itself.
        main.Settings2File(main.settingsFoldername & "temp.reg")
        main.writeExportRegHeader()
        main.exportKey("GPS", exportFilename)
        main.exportKey("Settings", exportFilename)
        Dim tempLines As String() = IO.File.ReadAllLines(main.settingsFoldername & "temp.reg")
        Assert.Contains(tempLines, Function(line) line.StartsWith("""WindowPlacement""=hex:") And line.EndsWith("\"))
        ' The expected export has the header, GPS with Port only, then Settings with no blank line
        ' between them. The Unlisted section, DatapathRoot, UserFullname and the wrapped
        ' WindowPlacement are all left out.
        Dim expected As New List(Of String) From {"Windows Registry Editor Version 5.00", "", "[HKEY_CURRENT_USER\software\wad\pocketfms\gps]", """Port""=""COM3""", "[HKEY_CURRENT_USER\software\wad\pocketfms\settings]"}
        expected.AddRange(tempLines.Where(Function(line) line.StartsWith("""Units""") Or line.StartsWith("""ZoomLevel""")))
        ' Case is ignored because the section headers are expected in lower case here.
        Assert.Equal(expected, IO.File.ReadAllLines(exportFilename).ToList(), StringComparer.OrdinalIgnoreCase)
    End Sub

    <Fact>
    Public Sub ImportSetsTheNamedSectionOnly()
        ' The section is made by the import.
        Registry.CurrentUser.DeleteSubKeyTree("Software\WAD\PocketFMS\WxColors", False)
        section("ObjectColors", "Color1", 7)
        section("GPS", "Port", "COM3")
        Dim main As Form1 = loaded(New Form1, root)
        Dim importFilename As String = main.settingsFoldername & "import.reg"
        ' The file also sets ObjectColors to 9 and has no GPS section, so the later asserts show
        ' that only the named section is taken. "C:\\Wx \"abc\"" unescapes to C:\Wx "abc".
        IO.File.WriteAllText(importFilename, "Windows Registry Editor Version 5.00" & vbCrLf & vbCrLf _
            & "[HKEY_CURRENT_USER\Software\WAD\PocketFMS\WxColors]" & vbCrLf & """Color1""=dword:0000ff00" & vbCrLf & """Color2""=dword:ffffffff" & vbCrLf & """Name""=""C:\\Wx \""abc\""""" & vbCrLf _
            & "[HKEY_CURRENT_USER\Software\WAD\PocketFMS\ObjectColors]" & vbCrLf & """Color1""=dword:00000009" & vbCrLf)
        main.importKey("WxColors", importFilename)
        main.importKey("GPS", importFilename)
        Dim wxColors As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\WAD\PocketFMS\WxColors")
        ' 0000ff00 is 65280.
        Assert.Equal(65280, wxColors.GetValue("Color1"))
        Assert.Equal(RegistryValueKind.DWord, wxColors.GetValueKind("Color1"))
        ' ffffffff parsed with Convert.ToInt32 in base 16 gives -1, and that is what is stored.
        Assert.Equal(-1, wxColors.GetValue("Color2"))
        Assert.Equal("C:\Wx ""abc""", wxColors.GetValue("Name"))
        Assert.Equal(7, Registry.CurrentUser.OpenSubKey("Software\WAD\PocketFMS\ObjectColors").GetValue("Color1"))
        Assert.Equal("COM3", Registry.CurrentUser.OpenSubKey("Software\WAD\PocketFMS\GPS").GetValue("Port"))
        ' After that import, a second one that is cancelled picks no file: the timer closes the
        ' question and then the file dialog, as their close boxes do.
        main.validFile = True
        ' Setting validFile to True first means the False at the end shows the cancelled import
        ' cleared it. The Windows Forms timer ticks on the UI thread while the modal dialogs run
        ' their message loops. Each tick closes the newest open form unless it is the main window.
        Dim closer As New Windows.Forms.Timer With {.Interval = 300}
        Dim forms As Windows.Forms.FormCollection = Windows.Forms.Application.OpenForms
        AddHandler closer.Tick, Sub() If TypeOf forms(forms.Count - 1) IsNot Form1 Then forms(forms.Count - 1).Close()
        closer.Start()
        main.importSetup("Test", "Export")
        closer.Stop()
        Assert.False(main.validFile)
    End Sub

    <Fact>
    Public Sub ChartStyleInstallsItsAirspaceSections()
        section("AirspaceClassColors", "Color1", 1)
        section("AirspaceSuasColors")
        section("AirspaceTypeColors", "Style", "Hatched")
        section("ObjectColors", "Color1", 7)
        ' The program's own main window, which Form4 reaches as Form1.
        Dim main As Form1 = loaded(Global.WindowsApplication1.My.MyProject.Forms.Form1, root)
        main.RadioButton4.Checked = True
        ' This is expected to open the chart styles window, whose Load fills the list from the
        ' .reg files in ChartStyles.
        main.Button1.PerformClick()
        Assert.Contains("Standard", main.chartStyles.ListBox1.Items.Cast(Of String))
        main.chartStyles.installStyle("Standard")
        Assert.Equal(&HFF0000, Registry.CurrentUser.OpenSubKey("Software\WAD\PocketFMS\AirspaceClassColors").GetValue("Color1"))
        Assert.Equal(&HFF8000, Registry.CurrentUser.OpenSubKey("Software\WAD\PocketFMS\AirspaceSuasColors").GetValue("Color2"))
        Assert.Equal("Solid", Registry.CurrentUser.OpenSubKey("Software\WAD\PocketFMS\AirspaceTypeColors").GetValue("Style"))
        ' ObjectColors keeps 7 because installStyle imports only the three airspace sections.
        Assert.Equal(7, Registry.CurrentUser.OpenSubKey("Software\WAD\PocketFMS\ObjectColors").GetValue("Color1"))
    End Sub

End Class

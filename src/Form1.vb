''' <summary>
''' Backs up, restores, exports and partly imports a desktop application's display settings, which
''' live in one registry branch under HKEY_CURRENT_USER. Regedit is run through a shell object for
''' whole-branch export and import, and .reg text is parsed by hand for the rest. The load handler
''' picks the registry branch and settings folder, and the button handler runs the action chosen by
''' the first checked radio button. Export chains Settings2File into a temp file,
''' writeExportRegHeader, then exportKey per section; partial imports chain importSetup, which
''' chooses and checks a file, then importKey per section. State passes through shared fields, above
''' all settingsFilename and validFile, so importSetup must run before importKey and
''' settingsFilename must be set before writeExportRegHeader.
''' </summary>
Public Class Form1

    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Long, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long

    ''' <summary>
    ''' Ends with a backslash, so file names are appended straight to it; it is also the starting
    ''' folder for every dialog.
    ''' </summary>
    Public settingsFoldername As String
    ''' <summary>
    ''' Holds the InStr result: 0 when the marker text is absent from the storage path, otherwise
    ''' its 1-based position.
    ''' </summary>
    Public isStick As Integer
    ''' <summary>
    ''' Written only by importSetup and read by the button handler to decide whether an import may
    ''' go ahead.
    ''' </summary>
    Public validFile As Boolean
    Public chartStyles As Form4
    ''' <summary>
    ''' Form-level scratch fields shared by all methods: exportKey and importKey both overwrite
    ''' keyStr and lineStr, and importSetup and importKey both reuse settingsReader, so no method
    ''' can rely on these values after calling another.
    ''' </summary>
    Private HKCUregPath As String, keyName As String, keyStr As String
    Private keyPath As String, keyValueName As String, keyValueStr As String
    Private inpStr As String, lineStr As String, pfmsFoldername As String
    Private regPath As String, settingsFilename As String, temp As String
    Private tempFilename As String, WshShell As Object, keyValue As Object
    Private regKey As Microsoft.Win32.RegistryKey
    Private settingsFile As IO.FileStream
    Private settingsReader As IO.StreamReader, settingsWriter As IO.StreamWriter
    Private tempfile As IO.FileStream
    Private tempReader As IO.StreamReader, tempWriter As IO.StreamWriter

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = "Settings Manager v8.0"
        isStick = 0
        ' The storage root read from the registry is joined directly to the folder name, with no
        ' separator added between them.
        pfmsFoldername = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PocketFMS", "PocketFMSUserStorageRoot", Nothing) & "PocketFMS"
        ' UCase makes the search ignore case; any match selects the alternate registry branch
        ' below.
        isStick = InStr(1, UCase(pfmsFoldername), "POCKETFMSONU3")
        If isStick > 0 Then
            ' This copy of PocketFMS is a PFMSonU3 version
            regPath = "HKEY_CURRENT_USER\Software\WADMEMSTICK\PocketFMS"
            ' regPath is the full hive form that regedit takes on its command line, and
            ' HKCUregPath is the relative form that importKey passes to Registry.CurrentUser; both
            ' must name the same key.
            HKCUregPath = "Software\WADMEMSTICK\PocketFMS"
        Else
            ' This copy of PocketFMS is not a PFMSonU3 version
            regPath = "HKEY_CURRENT_USER\Software\WAD\PocketFMS"
            HKCUregPath = "Software\WAD\PocketFMS"
        End If
        settingsFoldername = pfmsFoldername & "\ExternalAppStorage\DisplaySettings\"
        ' Creating a folder that already exists is not an error, so this runs on every start.
        My.Computer.FileSystem.CreateDirectory(settingsFoldername)
        settingsFilename = ""
        ' Used only by the export action as the place for the full branch dump.
        tempFilename = settingsFoldername & "temp.reg"
        ' Late-bound shell object; its Run calls below pass True as the third argument, so each
        ' regedit call finishes before the next step runs.
        WshShell = CreateObject("WScript.Shell")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only the first checked radio button is acted on; with none checked, the final Else shows
        ' a prompt.
        If RadioButton1.Checked Then
            ' Create a desktop settings backup file
            FolderBrowserDialog1.Description = "Select where to create the settings backup file:"
            FolderBrowserDialog1.SelectedPath = settingsFoldername
            FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Personal
            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The name carries year, then month and day padded to two digits (month 3 becomes
                ' 03), so a second backup on the same day replaces the first through the delete in
                ' Settings2File.
                settingsFilename = FolderBrowserDialog1.SelectedPath & "\PFMSSettingsBackup" & DatePart(DateInterval.Year, Now) & Format(DatePart(DateInterval.Month, Now), "00") & Format(DatePart(DateInterval.Day, Now), "00") & ".reg"
                Settings2File(settingsFilename)
                temp = MsgBox("All settings have been backed up to:" & vbCr & vbCr & settingsFilename, vbOKOnly, "PocketFMS Settings Manager")
            Else
                FolderBrowserDialog1.Dispose()
            End If
        ElseIf RadioButton2.Checked Then
            ' Restore the desktop settings from a file
            importSetup("Restoring from a backup file will install hidden properties specific to the hardware in use when the backup file was created." & vbCr _
                        & vbCr & "Only restore from a backup file if you are certain that the backup file was created on this computer, and hardware used by PocketFMS has not changed.", "Restore")
            ' True only when the user confirmed, chose an existing file and its third line named
            ' the application.
            If validFile Then
                ' From here on, errors do not throw; they are recorded in Err, which is checked
                ' right after the regedit call.
                On Error Resume Next
                ' Reg key import method
                temp = WshShell.Run("regedit.exe /s " & Chr(34) & settingsFilename & Chr(34), , True)
                If Err.Number Then
                    temp = MsgBox("Windows Regedit is giving an error on this computer. Settings Manager cannot function without Regedit and will be closed.", vbCritical, "PocketFMS Settings Manager")
                    End
                End If
                ' The restore path always ends the program after this message.
                temp = MsgBox("Settings have been installed from:" & vbCr & vbCr & settingsFilename & vbCr & vbCr & "Restart PocketFMS for changes to take effect.", vbOKOnly, "PocketFMS Settings Manager")
                End
            End If
        ElseIf RadioButton3.Checked Then
            ' Export the desktop settings to a file
            SaveFileDialog1.Title = "Export PocketFMS Settings To:"
            SaveFileDialog1.InitialDirectory = settingsFoldername
            SaveFileDialog1.FileName = "PFMSSettingsExport" & DatePart(DateInterval.Year, Now) & Format(DatePart(DateInterval.Month, Now), "00") & Format(DatePart(DateInterval.Day, Now), "00") & ".reg"
            SaveFileDialog1.Filter = "Registry file (.reg)|*.reg"
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                settingsFilename = SaveFileDialog1.FileName
                ' Any existing file is removed and an empty one created; writeExportRegHeader
                ' later overwrites it in any case.
                If My.Computer.FileSystem.FileExists(settingsFilename) Then
                    My.Computer.FileSystem.DeleteFile(settingsFilename)
                End If
                ' Create the export file
                settingsFile = IO.File.Create(settingsFilename)
                settingsFile.Close()
                ' Save the current desktop settings to the temp file
                Settings2File(tempFilename)
                ' Add the header for the registry file to the current file
                writeExportRegHeader()
                ' Extract the desired settings into the new file.
                exportKey("AirspaceClassColors", settingsFilename)
                exportKey("AirspaceSuasColors", settingsFilename)
                exportKey("AirspaceTypeColors", settingsFilename)
                exportKey("GPS", settingsFilename)
                exportKey("NOTAMFILTER", settingsFilename)
                exportKey("ObjectColors", settingsFilename)
                exportKey("Settings", settingsFilename)
                exportKey("WxColors", settingsFilename)

                temp = MsgBox("Settings have been exported as:" & vbCr & vbCr & settingsFilename, vbOKOnly, "PocketFMS Settings Manager")
                ' The temp file is removed only here, after a completed export, and the program
                ' then ends.
                My.Computer.FileSystem.DeleteFile(tempFilename)
                End
            Else
                SaveFileDialog1.Dispose()
            End If
        ElseIf RadioButton4.Checked Then
            ' This form is hidden, not closed, so the program keeps running while the second form
            ' is shown.
            chartStyles = New Form4
            chartStyles.Show()
            Me.Hide()
        ElseIf RadioButton5.Checked Then
            ' Import all the airspace related desktop settings from a file
            importSetup("This action will alter values in the Airspace Type, Airspace Class, & SUAS properties tabs.", "Export")
            If validFile Then
                ' Each importKey call reopens the file and scans from its top, so sections may
                ' appear in any order in the file.
                importKey("AirspaceClassColors", settingsFilename)
                importKey("AirspaceSuasColors", settingsFilename)
                importKey("AirspaceTypeColors", settingsFilename)

                temp = MsgBox("Airspace settings have been installed." & vbCr & vbCr & "Restart PocketFMS for changes to take effect.", vbOKOnly, "PocketFMS Settings Manager")
            End If
        ElseIf RadioButton6.Checked Then
            ' Import all the objects & HSI related desktop settings from a file
            importSetup("This action will alter values in the Objects & HSI properties tabs.", "Export")
            If validFile Then
                importKey("ObjectColors", settingsFilename)
                temp = MsgBox("ObjectColors settings have been installed." & vbCr & vbCr & "Restart PocketFMS for changes to take effect.", vbOKOnly, "PocketFMS Settings Manager")
            End If
        ElseIf RadioButton7.Checked Then
            ' Import all the Wx related desktop settings from a file
            importSetup("This action will alter values in the WX properties tab.", "Export")
            If validFile Then
                importKey("WxColors", settingsFilename)
                temp = MsgBox("WxColors settings have been installed." & vbCr & vbCr & "Restart PocketFMS for changes to take effect.", vbOKOnly, "PocketFMS Settings Manager")
            End If
        ElseIf RadioButton8.Checked Then
            ' Import all the object & airspace related desktop settings from a file
            importSetup("This action will alter values in the Airspace Type, Airspace Class, SUAS, Objects & WX properties tab.", "Export")
            If validFile Then
                importKey("AirspaceClassColors", settingsFilename)
                importKey("AirspaceSuasColors", settingsFilename)
                importKey("AirspaceTypeColors", settingsFilename)
                importKey("ObjectColors", settingsFilename)
                importKey("WxColors", settingsFilename)
                temp = MsgBox("Map settings have been installed." & vbCr & vbCr & "Restart PocketFMS for changes to take effect.", vbOKOnly, "PocketFMS Settings Manager")
                End
            End If
        Else
            temp = MsgBox("Please select an action for Settings Manager to perform.", vbOKOnly, "PocketFMS Settings Manager")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        End
    End Sub

    ''' <summary>
    ''' Copies one registry section from the temp dump into newFilename, appending, and drops
    ''' wrapped values and the value names listed below.
    ''' </summary>
    Public Sub exportKey(ByVal keyName As String, ByVal newFilename As String)
        ' For keyName GPS this is \GPS], compared with the last Len(keyName)+2 = 5 characters of
        ' each line in upper case, so the first header whose path ends in that name is taken,
        ' nested or not.
        keyStr = "\" & UCase(keyName) & "]"
        If My.Computer.FileSystem.FileExists(tempFilename) Then
            tempReader = My.Computer.FileSystem.OpenTextFileReader(tempFilename)
            Do
                lineStr = tempReader.ReadLine()
            Loop Until lineStr Is Nothing Or UCase(Microsoft.VisualBasic.Right(lineStr, Len(keyName) + 2)) = keyStr
            If lineStr Is Nothing Then
                tempReader.Close()
                Exit Sub
            Else
                ' The section header is written first; every write in this method appends.
                My.Computer.FileSystem.WriteAllText(newFilename, lineStr & vbCrLf, True)
                lineStr = tempReader.ReadLine()
                ' A section ends at a blank line, at end of file or at the next bracketed header
                ' line, and regedit puts a blank line between sections.
                Do Until Len(lineStr) = 0 Or lineStr Is Nothing Or (Microsoft.VisualBasic.Left(lineStr, 1) = "[" And Microsoft.VisualBasic.Right(lineStr, 1) = "]")
                    ' A value that regedit wrapped over several lines ending in "\" is dropped
                    ' whole: the inner loop stops on its last line, and the extra read moves past
                    ' that line too. The outer loop drops the next value too if it is also wrapped.
                    Do While Microsoft.VisualBasic.Right(lineStr, 1) = "\"
                        Do Until Not (Microsoft.VisualBasic.Right(lineStr, 1) = "\")
                            lineStr = tempReader.ReadLine()
                        Loop
                        lineStr = tempReader.ReadLine()
                    Loop
                    If Not (Len(lineStr) = 0) And Not (lineStr Is Nothing) And (Not (Microsoft.VisualBasic.Left(lineStr, 1) = "[") And Not (Microsoft.VisualBasic.Right(lineStr, 1) = "]")) Then
                        ' The text before the first = is the quoted value name; if it matches any
                        ' name in this fixed list, ignoring case, the jump skips the write, so
                        ' those values never reach the export file.
                        If UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""DatapathRoot""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""ExepathRoot""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""DonateEmailAdress""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""DonateSerialNumber""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""ExternalToolFile""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""AirspaceDesigner""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""VOLEMAIL""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""VOLPASS""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""ShowAD""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""UserFullname""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""UserPhoneNumber""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""UserFaxNumber""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""UserMobilePhoneNumber""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""UserCompany""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""NavLogXSLTFile""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""PreparePNA""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""UIInputFile""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""MapChartsFilterFilename""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""BMapChartsFilterFilename""") Then
                            GoTo SkipNext
                        ElseIf UCase(Microsoft.VisualBasic.Left(lineStr, InStr(lineStr, "=") - 1)) = UCase("""CMapChartsFilterFilename""") Then
                            GoTo SkipNext
                        End If
                        ' Lines that pass every check are copied unchanged, ending in CRLF.
                        My.Computer.FileSystem.WriteAllText(newFilename, lineStr & vbCrLf, True)
                    End If
SkipNext:
                    ' Skipped and written lines both continue here with the next line.
                    lineStr = tempReader.ReadLine()
                Loop
            End If
            tempReader.Close()
        Else
            ' Only a message is shown; nothing is written to newFilename.
            temp = MsgBox("Temporary file could not be found. Operation can not proceed.", vbOKOnly, "PocketFMS Settings Manager")
        End If
    End Sub

    ''' <summary>
    ''' Reads one section from a .reg file and writes its values straight into the registry through
    ''' the API, without running regedit.
    ''' </summary>
    Public Sub importKey(ByVal keyName As String, ByVal settingsFilename As String)

        keyStr = "\" & UCase(keyName) & "]"
        ' The target is always this program's own branch, whatever hive path the file's header
        ' names, so a file from either branch lands in the branch chosen at load.
        keyPath = HKCUregPath & "\" & keyName
        settingsReader = My.Computer.FileSystem.OpenTextFileReader(settingsFilename)
        Do
            lineStr = settingsReader.ReadLine()
        Loop Until lineStr Is Nothing Or UCase(Microsoft.VisualBasic.Right(lineStr, Len(keyStr))) = keyStr
        If lineStr Is Nothing Then
            settingsReader.Close()
            Exit Sub
        End If

        ' Opens the key for writing, creating it and any missing parents if needed.
        regKey = My.Computer.Registry.CurrentUser.CreateSubKey(keyPath)
        lineStr = settingsReader.ReadLine()
        Do Until lineStr Is Nothing Or lineStr = "" Or (Microsoft.VisualBasic.Left(lineStr, 1) = "[" And Microsoft.VisualBasic.Right(lineStr, 1) = "]")
            ' The name is the text between the leading quote and the next quote: for "Name"=...,
            ' the second quote is at 6, so Mid(2, 4) gives Name.
            keyValueName = Mid(lineStr, 2, InStr(2, lineStr, """") - 2)
            ' The six characters from the first = onward tell DWORD lines apart; for
            ' "X"=dword:0000000a the text after the colon, 0000000a, parses in base 16 to 10.
            If Mid(lineStr, InStr(2, lineStr, "="), 6) = "=dword" Then
                keyValueStr = Microsoft.VisualBasic.Right(lineStr, Len(lineStr) - InStr(1, lineStr, ":"))
                keyValue = Convert.ToInt32(keyValueStr, 16)
            Else
                ' This strips the leading =" and the closing quote. For "Name"="abc", "=" is at 7
                ' and Len is 12, so Mid(9, 3) gives abc. The file writes \ as \\ and " as \", which
                ' the two Replace calls undo.
                keyValue = Replace(Replace(Mid(lineStr, InStr(1, lineStr, "=") + 2, Len(lineStr) - InStr(1, lineStr, "=") - 2), "\\", "\"), "\""", """")
            End If
            ' An Int32 is stored as a DWORD value and a string as a string value, matching the two
            ' branches above.
            regKey.SetValue(keyValueName, keyValue)
            lineStr = settingsReader.ReadLine()
        Loop
        regKey.Close()
        settingsReader.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, lets the user pick a .reg file, and sets validFile and
    ''' settingsFilename only when the file passes a simple content check.
    ''' </summary>
    Public Sub importSetup(ByVal localMessage As String, ByVal fileType As String)
        validFile = False
        temp = vbNo
        ' MsgBox returns vbYes or vbNo, and only vbNo stops here.
        temp = MsgBox(localMessage & vbCr & vbCr & "Are you sure you want to proceed?", vbYesNo, "PocketFMS Settings Manager")
        If temp = vbNo Then
            ' Restore NOT desired
            validFile = False
            Exit Sub
        End If
        OpenFileDialog1.InitialDirectory = settingsFoldername
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "Select a PocketFMS " & fileType & " file:"
        OpenFileDialog1.Filter = "Registry file (.reg)|*.reg"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            If My.Computer.FileSystem.FileExists(OpenFileDialog1.FileName) Then
                settingsReader = My.Computer.FileSystem.OpenTextFileReader(OpenFileDialog1.FileName)
                ' The third line is the one checked: a regedit export has the version header, a
                ' blank line, then the first section header, which holds the registry path.
                lineStr = settingsReader.ReadLine()
                lineStr = settingsReader.ReadLine()
                lineStr = settingsReader.ReadLine()
                settingsReader.Close()
                If InStr(1, UCase(lineStr), "POCKETFMS") Then
                    ' settingsFilename changes only on success; on any failure it keeps its
                    ' earlier value while validFile stays False.
                    settingsFilename = OpenFileDialog1.FileName
                    validFile = True
                Else
                    validFile = False
                    temp = MsgBox("The selected file is not a valid PocketFMS settings file.", vbCritical, "PocketFMS Settings Manager")
                End If
            Else
                temp = MsgBox(OpenFileDialog1.FileName & vbCr & vbCr & " could not be found!", vbOKOnly, "PocketFMS Settings Manager")
            End If
        Else
            OpenFileDialog1.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Replaces newFilename with a regedit export of the whole regPath branch.
    ''' </summary>
    Public Sub Settings2File(ByVal newFilename As String)
        If My.Computer.FileSystem.FileExists(newFilename) Then My.Computer.FileSystem.DeleteFile(newFilename)
        ' Failures of the Run call go to Err instead of throwing, for the check below.
        On Error Resume Next
        ' Reg key export method
        temp = WshShell.Run("regedit.exe /e " & Chr(34) & newFilename & Chr(34) & " " & regPath, , True)
        ' A nonzero Err.Number means the shell call itself failed, and the program ends at once.
        If Err.Number Then
            temp = MsgBox("Windows Regedit is giving an error on this computer. Settings Manager cannot function without Regedit and will be closed.", vbOKOnly, "PocketFMS Settings Manager")
            End
        End If
    End Sub

    Public Sub writeExportRegHeader()
        ' Append set to False truncates the file, so this line always starts the file afresh with
        ' the header that regedit requires.
        My.Computer.FileSystem.WriteAllText(settingsFilename, "Windows Registry Editor Version 5.00" & vbCrLf, False)
        ' The blank line separates the header from the first section that exportKey appends.
        My.Computer.FileSystem.WriteAllText(settingsFilename, vbCrLf, True)
    End Sub

End Class

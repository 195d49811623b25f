' Stand-in for Windows' regedit.exe, on this machine's registry (Mono's Microsoft.Win32.Registry).
'   regedit /e file key   writes the key and all its subkeys to a .reg file
'   regedit /s file       imports a .reg file, creating keys as needed
' Only HKEY_CURRENT_USER, and string, DWORD and binary values.
Module Regedit

    Private Const rootName As String = "HKEY_CURRENT_USER"

    Function Main(ByVal args As String()) As Integer
        If args.Length = 3 AndAlso args(0).ToLower() = "/e" Then Return export(args(1), args(2))
        If args.Length = 2 AndAlso args(0).ToLower() = "/s" Then Return import(args(1))
        Return 1
    End Function

    Private Function export(ByVal filename As String, ByVal keyPath As String) As Integer
        If Not keyPath.StartsWith(rootName & "\") Then Return 1
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(keyPath.Substring(rootName.Length + 1))
        If key Is Nothing Then Return 1
        Dim text As New StringBuilder("Windows Registry Editor Version 5.00" & vbCrLf & vbCrLf)
        writeKey(key, text)
        key.Close()
        ' The file is written as UTF-8 with no byte order mark, unlike regedit, which writes its
        ' version 5.00 exports as UTF-16 little-endian text.
        IO.File.WriteAllText(filename, text.ToString())
        Return 0
    End Function

    Private Sub writeKey(ByVal key As RegistryKey, ByVal text As StringBuilder)
        text.Append("[" & key.Name & "]" & vbCrLf)
        For Each valueName As String In key.GetValueNames()
            Dim line As String = If(valueName = "", "@", quote(valueName)) & "="
            Dim value As Object = key.GetValue(valueName)
            Select Case key.GetValueKind(valueName)
                Case RegistryValueKind.DWord
                    line &= "dword:" & CInt(value).ToString("x8")
                Case RegistryValueKind.Binary
                    ' Long values are wrapped as regedit does: each line but the last ends in
                    ' ",\" and the next starts with two spaces.
                    line &= "hex:"
                    Dim bytes As Byte() = value
                    For i As Integer = 0 To bytes.Length - 1
                        If line.Length > 76 Then
                            text.Append(line & "\" & vbCrLf)
                            line = "  "
                        End If
                        line &= bytes(i).ToString("x2") & If(i < bytes.Length - 1, ",", "")
                    Next
                Case Else
                    line &= quote(value.ToString())
            End Select
            text.Append(line & vbCrLf)
        Next
        text.Append(vbCrLf)
        For Each subKeyName As String In key.GetSubKeyNames()
            Using subKey As RegistryKey = key.OpenSubKey(subKeyName)
                writeKey(subKey, text)
            End Using
        Next
    End Sub

    Private Function import(ByVal filename As String) As Integer
        If Not IO.File.Exists(filename) Then Return 1
        Dim lines As String() = IO.File.ReadAllLines(filename)
        Dim key As RegistryKey = Nothing
        Dim i As Integer = 0
        Do While i < lines.Length
            Dim line As String = lines(i).Trim()
            i += 1
            ' A value wrapped over several lines ends each but its last in "\".
            Do While line.EndsWith("\") And i < lines.Length
                line = line.Substring(0, line.Length - 1) & lines(i).Trim()
                i += 1
            Loop
            If line.StartsWith("[") And line.EndsWith("]") Then
                If key IsNot Nothing Then key.Close()
                key = Nothing
                ' A "[-...]" line, which regedit reads as a key to delete, matches neither prefix
                ' here, so nothing is deleted and the values under it are skipped.
                If line.StartsWith("[" & rootName & "\") Then key = Registry.CurrentUser.CreateSubKey(line.Substring(rootName.Length + 2, line.Length - rootName.Length - 3))
            ElseIf key IsNot Nothing And (line.StartsWith("""") Or line.StartsWith("@")) Then
                Dim position As Integer = 0
                Dim name As String = If(line.StartsWith("@"), "", unquote(line, position))
                position = line.IndexOf("="c, position) + 1
                Dim data As String = line.Substring(position)
                ' A value written as =-, which regedit deletes, matches none of these branches and
                ' stays as it was.
                If data.StartsWith("""") Then
                    key.SetValue(name, unquote(line, position))
                ElseIf data.StartsWith("dword:") Then
                    key.SetValue(name, Convert.ToInt32(data.Substring(6), 16), RegistryValueKind.DWord)
                ElseIf data.StartsWith("hex:") Then
                    key.SetValue(name, data.Substring(4).Split(","c).Where(Function(b) b <> "").Select(Function(b) Convert.ToByte(b, 16)).ToArray(), RegistryValueKind.Binary)
                End If
            End If
        Loop
        If key IsNot Nothing Then key.Close()
        Return 0
    End Function

    Private Function quote(ByVal text As String) As String
        Return """" & text.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

    ' Reads the quoted text that starts at position, undoing quote's escapes, and moves
    ' position past its closing quote.
    Private Function unquote(ByVal line As String, ByRef position As Integer) As String
        Dim text As New StringBuilder
        position += 1
        Do While line(position) <> """"c
            If line(position) = "\"c Then position += 1
            text.Append(line(position))
            position += 1
        Loop
        position += 1
        Return text.ToString()
    End Function

End Module

' Stand-in for Windows' WScript.Shell object, which Mono can't create through COM. Mono's
' CreateObject finds this class by its ProgId in the assemblies beside the program.
<Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class WshShell

    ''' <summary>
    ''' Starts the program named first in the command line with the rest as its arguments,
    ''' waits for it when asked and returns its exit code. A program that can't be started
    ''' raises an error.
    ''' </summary>
    Public Function Run(ByVal command As String, Optional ByVal windowStyle As Integer = 1, Optional ByVal waitOnReturn As Boolean = False) As Integer
        ' The line is split as Windows splits it: spaces part the arguments, except inside
        ' quotes, and backslashes stay.
        Dim arguments As New List(Of String), argument As New StringBuilder
        Dim quoted As Boolean, started As Boolean
        For Each c As Char In command & " "
            If c = """"c Then
                quoted = Not quoted
                started = True
            ElseIf c = " "c And Not quoted Then
                If started Then arguments.Add(argument.ToString())
                argument.Clear()
                started = False
            Else
                argument.Append(c)
                started = True
            End If
        Next
        ' Mono splits Arguments as a Unix shell does, so each argument goes in single quotes.
        Dim program As Process = Process.Start(arguments(0), String.Join(" ", arguments.Skip(1).Select(Function(a) "'" & a.Replace("'", "'\''") & "'")))
        If Not waitOnReturn Then Return 0
        program.WaitForExit()
        Return program.ExitCode
    End Function

End Class

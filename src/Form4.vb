''' <summary>
''' This window lists the chart styles, the .reg files in the ChartStyles folder beside the
''' program, and installs the chosen one's airspace properties through the main window.
''' </summary>
Public Class Form4

    Private stylesFoldername As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ChartStyles\")

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each styleFilename As String In My.Computer.FileSystem.GetFiles(stylesFoldername, FileIO.SearchOption.SearchTopLevelOnly, "*.reg")
            ListBox1.Items.Add(IO.Path.GetFileNameWithoutExtension(styleFilename))
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ListBox1.SelectedItem Is Nothing Then
            MsgBox("Please select a chart style for Settings Manager to install.", vbOKOnly, "PocketFMS Settings Manager")
        Else
            installStyle(ListBox1.SelectedItem)
            MsgBox("Airspace settings have been installed." & vbCr & vbCr & "Restart PocketFMS for changes to take effect.", vbOKOnly, "PocketFMS Settings Manager")
        End If
    End Sub

    Public Sub installStyle(ByVal styleName As String)
        Dim styleFilename As String = stylesFoldername & styleName & ".reg"
        ' The main window's importKey writes under the settings path that its Load chose.
        Form1.importKey("AirspaceClassColors", styleFilename)
        Form1.importKey("AirspaceSuasColors", styleFilename)
        Form1.importKey("AirspaceTypeColors", styleFilename)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

    Private Sub Form4_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' The main window was hidden when this one opened.
        Form1.Show()
    End Sub

End Class

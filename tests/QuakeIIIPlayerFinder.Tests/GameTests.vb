''' <summary>
''' Tests of the game path: pressing Connect in the main window starts the configured quake3.exe
''' with "+connect address:port", and the path dialog writes settings.txt only when OK is pressed.
''' </summary>
Public Class GameTests
    Inherits TempFolderTest

    <Fact>
    Public Sub ConnectStartsTheGameWithTheSelectedServer()
        Dim gameFolder As String = Path.Combine(Folder, "q3")
        Directory.CreateDirectory(gameFolder)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "quake3.exe"), Path.Combine(gameFolder, "quake3.exe"))
        ' settings.txt goes to the current folder, which TempFolderTest has set to this test's
        ' temp folder, so the main window reads this Q3Exe path.
        File.WriteAllText("settings.txt", "Q3Exe=" & Path.Combine(gameFolder, "quake3.exe").Replace("/", "\"))
        ' The arguments are host name Red, map q3dm17, 16 max clients and one player, Sarge, with
        ' score 3 and ping 80; the tree then has one server node holding one player node.
        Dim server As String = StartServer("Red", "q3dm17", "16", "3", "80", "Sarge")
        Dim log As String = Path.Combine(gameFolder, "connect.log")

        Using window As frmMain = ShowMainWindow(server)
            ' A player node is selected first; the connect address is taken from its server.
            window.tvPlayers.SelectedNode = window.tvPlayers.Nodes(0).Nodes(0)
            window.btnConnect.PerformClick()
            ' The game runs as a separate process, so the log is polled; the game must have run in
            ' gameFolder with the server address as its argument.
            Assert.Equal({gameFolder & " +connect " & server}, WaitForLines(log, 1))

            ' Selecting the server node itself connects to the same address, which adds a second
            ' line to the log.
            window.tvPlayers.SelectedNode = window.tvPlayers.Nodes(0)
            window.btnConnect.PerformClick()
            Assert.Equal(gameFolder & " +connect " & server, WaitForLines(log, 2)(1))
        End Using
    End Sub

    ''' <summary>
    ''' Checks every 100 ms for at most 20 seconds; after a timeout it returns the lines it has, so
    ''' the assertion fails, or throws if the log was never created.
    ''' </summary>
    Private Shared Function WaitForLines(ByVal log As String, ByVal count As Integer) As String()
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until (File.Exists(log) AndAlso File.ReadAllLines(log).Length >= count) OrElse watch.Elapsed.TotalSeconds > 20
            Threading.Thread.Sleep(100)
        Loop
        Return File.ReadAllLines(log)
    End Function

    <Fact>
    Public Sub SetPathDialogSavesTheTypedPath()
        ' The Name line must survive the save, which checks that only the Q3Exe entry is
        ' rewritten.
        File.WriteAllLines("settings.txt", {"Name=Sarge", "Q3Exe=\old\quake3.exe"})
        Using dialog As New frmQ3Path
            dialog.Show()
            Assert.Equal("\old\quake3.exe", dialog.txtPath.Text)
            dialog.txtPath.Text = "\new\quake3.exe"
            dialog.OK_Button.PerformClick()
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
        End Using
        ' The Q3Exe line is replaced where it stood, and the other lines are kept in their order.
        Assert.Equal({"Name=Sarge", "Q3Exe=\new\quake3.exe"}, File.ReadAllLines("settings.txt"))

        Using dialog As New frmQ3Path
            dialog.Show()
            dialog.txtPath.Text = "\other\quake3.exe"
            dialog.Cancel_Button.PerformClick()
        End Using
        ' Cancel discards the typed path, so the file is unchanged.
        Assert.Equal({"Name=Sarge", "Q3Exe=\new\quake3.exe"}, File.ReadAllLines("settings.txt"))
    End Sub

End Class

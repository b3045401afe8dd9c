Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

Public Class MainWindowTests
    Inherits TempFolderTest

    <Fact>
    Public Sub TheProgramStartsAndKeepsRunning()
        ' This process opens the display first, so Xvfb does not reset it when the program ends.
        Dim display As Screen = Screen.PrimaryScreen
        ' The started program inherits this process's current folder, so it reads this
        ' serverlist.txt.
        File.WriteAllLines("serverlist.txt", {StartServer("Red", "q3dm17", "16")})
        Using program As Process = Process.Start(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "QuakeIIIPlayerFinder.exe"))
            ' WaitForExit returns False when the program is still running after 3 seconds, so an
            ' early crash or exit fails the test.
            Assert.False(program.WaitForExit(3000))
            ' Killed here because TempFolderTest ends only the servers it started.
            program.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub ListsEachServerWithItsPlayers()
        ' A server across a network answers after some milliseconds: this one after 100.
        Dim farServer As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
        ' Answers a single request after 100 ms; the reply starts with four dots rather than the
        ' usual header bytes and is still accepted.
        Task.Run(Sub()
                     Dim client As New IPEndPoint(IPAddress.Any, 0)
                     farServer.Receive(client)
                     Threading.Thread.Sleep(100)
                     Dim reply As Byte() = Text.Encoding.ASCII.GetBytes("....statusResponse" & vbLf & "\sv_hostname\Far\mapname\q3dm6\sv_maxclients\4\" & vbLf & "1 150 ""Grunt""" & vbLf)
                     farServer.Send(reply, reply.Length, client)
                 End Sub)

        ' The four entries are a server with colour codes, a port nobody listens on, a second
        ' server and the delayed one.
        Using window As frmMain = ShowMainWindow(
                StartServer("^1Red ^7Arena", "q3dm17", "16", "12", "50", "^2Big Guy", "3", "80", "Sarge"),
                "127.0.0.1:" & FreePort(),
                StartServer("Blue Base", "q3tourney2", "2", "7", "20", "Doom"),
                farServer.Client.LocalEndPoint.ToString())

            ' There is one node per entry, in file order: "^1Red ^7Arena" loses its colour codes
            ' and becomes "Red Arena", and the silent entry gets empty fields.
            Assert.Equal({"Red Arena (Map: q3dm17, Max Players: 16)", " (Map: , Max Players: )", "Blue Base (Map: q3tourney2, Max Players: 2)", "Far (Map: q3dm6, Max Players: 4)"},
                         NodeTexts(window.tvPlayers.Nodes))
            ' Player texts start with a space and lose colour codes: "^2Big Guy" becomes "Big
            ' Guy".
            Assert.Equal({" Big Guy (Score: 12, Ping: 50)", " Sarge (Score: 3, Ping: 80)"}, NodeTexts(window.tvPlayers.Nodes(0).Nodes))
            Assert.Empty(window.tvPlayers.Nodes(1).Nodes)
            Assert.Equal({" Doom (Score: 7, Ping: 20)"}, NodeTexts(window.tvPlayers.Nodes(2).Nodes))
            Assert.Equal({" Grunt (Score: 1, Ping: 150)"}, NodeTexts(window.tvPlayers.Nodes(3).Nodes))
        End Using
        ' farServer is no process, so Dispose would not close it.
        farServer.Close()
    End Sub

    <Fact>
    Public Sub SearchKeepsOnlyPlayersWhoseNameHoldsTheText()
        Using window As frmMain = ShowMainWindow(
                StartServer("Red", "q3dm17", "16", "12", "50", "^2Big Guy", "3", "80", "Sarge"),
                StartServer("Blue", "q3dm1", "8", "7", "20", "Doom"))

            window.txtSearch.Text = "arg"
            window.btnSearch.PerformClick()
            ' "arg" is found only in "Sarge".
            Assert.Equal({" Sarge (Score: 3, Ping: 80)"}, NodeTexts(window.tvPlayers.Nodes(0).Nodes))
            ' A server keeps its node even when none of its players match.
            Assert.Equal("Blue (Map: q3dm1, Max Players: 8)", window.tvPlayers.Nodes(1).Text)
            Assert.Empty(window.tvPlayers.Nodes(1).Nodes)

            ' The match is case-sensitive and runs on the name without its colour codes.
            For Each text As String In {"sarge", "2Big"}
                window.txtSearch.Text = text
                window.btnSearch.PerformClick()
                ' Red's names are "Big Guy" and "Sarge", and neither holds "sarge" or "2Big".
                Assert.Empty(window.tvPlayers.Nodes(0).Nodes)
            Next

            ' An empty search brings back all players: two on Red and one on Blue.
            window.txtSearch.Text = ""
            window.btnSearch.PerformClick()
            Assert.Equal(2, window.tvPlayers.Nodes(0).Nodes.Count)
            Assert.Equal(1, window.tvPlayers.Nodes(1).Nodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramsNameAndVersion()
        Using window As frmMain = ShowMainWindow()
            window.AboutToolStripMenuItem.PerformClick()
            ' The about box is found among the open forms, so it was shown without blocking this
            ' click; Single also requires exactly one.
            Dim about As frmAbout = Application.OpenForms.OfType(Of frmAbout)().Single()
            Dim built As AssemblyName = GetType(frmMain).Assembly.GetName()
            ' The product name is expected to equal the built assembly's name.
            Assert.Equal(built.Name, about.lblName.Text)
            Assert.Equal("Version " & built.Version.ToString(), about.lblVersion.Text)

            about.OK_Button.PerformClick()
            Assert.Empty(Application.OpenForms.OfType(Of frmAbout)())
        End Using
    End Sub

End Class

''' <summary>
''' Checks the parsing and settings helpers on fixed strings and on files in the temp folder. Status
''' replies are split into host name, map, max clients and player lines, server list entries into
''' address and port, and settings.txt keeps the game path.
''' </summary>
Public Class RuleTests
    Inherits TempFolderTest

    Private ReadOnly info As New GetServerInfo

    <Fact>
    Public Sub StatusFieldsAreReadByTheirKeys()
        ' Each value is found by the key in front of it on the backslash-separated line.
        Dim status As String = "....statusResponse" & vbLf & "\sv_hostname\^1Red ^7Arena\mapname\q3dm17\sv_maxclients\16" & vbLf
        Assert.Equal("Red Arena", info.GetHostnameFromResponse(status))
        Assert.Equal("q3dm17", info.GetMapFromResponse(status))
        ' The last value ends at the end of its line.
        Assert.Equal("16", info.GetMaxClientsFromResponse(status))
    End Sub

    <Fact>
    Public Sub PlayerLinesGiveScorePingAndName()
        ' The receive buffer is padded with NUL characters after the last line.
        Dim status As String = "....statusResponse" & vbLf & "\sv_hostname\Red\mapname\q3dm17\" & vbLf &
            "12 50 ""^2The ""Big"" Guy""" & vbLf & "3 80 ""Sarge""" & vbLf & New String(vbNullChar, 8)
        Dim players As List(Of String) = info.GetPlayerListFromStatus(status)
        ' Only the lines after the key line count as players; the NUL padding gives no entry, and
        ' quotes inside a name stay.
        Assert.Equal({"12 50 ""^2The ""Big"" Guy""", "3 80 ""Sarge"""}, players)
        Assert.Equal("12", info.GetScoreFromPlayerListVal(players(0)))
        Assert.Equal("50", info.GetPingFromPlayerListVal(players(0)))
        ' The name loses its inner quotes, gains a leading space and keeps its colour code.
        Assert.Equal(" ^2The Big Guy", info.GetNameFromPlayerListVal(players(0)))
    End Sub

    <Fact>
    Public Sub AnEntryWithoutAPortGivesPortZero()
        File.WriteAllText("serverlist.txt", "127.0.0.1")
        Dim parser As New ServerListParser("serverlist.txt")
        Assert.Equal("127.0.0.1", parser.GetServerIP(parser.ListOfServers(0)))
        Assert.Equal(0, parser.GetServerPort(parser.ListOfServers(0)))
    End Sub

    <Fact>
    Public Sub GamePathIsKeptInSettings()
        Dim helper As New Q3PathHelper
        ' Before settings.txt exists, the path is empty.
        Assert.Equal("", helper.GetPath())

        File.WriteAllLines("settings.txt", {"Name=Sarge"})
        helper.SetPath("C:\Games\quake3.exe")
        ' The Q3Exe line is added after the existing lines.
        Assert.Equal({"Name=Sarge", "Q3Exe=C:\Games\quake3.exe"}, File.ReadAllLines("settings.txt"))
        Assert.Equal("C:\Games\quake3.exe +connect 127.0.0.1:27960", helper.GetConnectPath("127.0.0.1:27960"))
        ' The folder is the path up to its last backslash.
        Assert.Equal("C:\Games", helper.GetFolderFromPath(helper.GetPath()))
    End Sub

End Class

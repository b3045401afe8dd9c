''' <summary>
''' Builds a tree of game servers and their players from a server list file, optionally filtered by
''' part of a player name, and launches the game connected to the selected server. Every search
''' clears and rebuilds the whole tree by querying each listed server in turn. Server nodes keep
''' their list entry in Tag, and player nodes reach it through their parent when connecting.
''' Connecting needs a stored game path and asks for one through a dialog while it is empty.
''' </summary>
Public Class frmMain

    Dim serverInfoProvider As New GetServerInfo
    Dim pathProvider As New Q3PathHelper
    ' One regular font serves every player node, so a rebuilt tree allocates none.
    Dim playerNodeFont As New Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty filter lists every player on every server.
        UpdateTreeView("")
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        UpdateTreeView(txtSearch.Text)
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.Show()
    End Sub

    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            UpdateTreeView(txtSearch.Text)
        End If
    End Sub

    ''' <summary>
    ''' A non-empty strName keeps only players whose name contains it, compared case-sensitively, so
    ''' "ab" matches "xabx" but not "AB". Server nodes are added even when none of their players
    ''' match.
    ''' </summary>
    Private Sub UpdateTreeView(ByVal strName As String)
        Dim objParser As New ServerListParser("serverlist.txt")
        Dim Server As String
        Dim strResponse As String
        Dim strServerText As String
        Dim players As Collections.Generic.List(Of String)
        Dim strPlayerName As String
        Dim strPing As String
        Dim strScore As String

        tvPlayers.Nodes.Clear()

        For Each Server In objParser.ListOfServers
            strResponse = serverInfoProvider.GetServerStatus(objParser.GetServerIP(Server), objParser.GetServerPort(Server))
            strServerText = serverInfoProvider.GetHostnameFromResponse(strResponse) & " (Map: " & serverInfoProvider.GetMapFromResponse(strResponse) & ", Max Players: " & serverInfoProvider.GetMaxClientsFromResponse(strResponse) & ")"
            tvPlayers.Nodes.Add(strServerText)
            ' New nodes are always addressed as the last one added. The raw list entry stored here
            ' is what GetConnectString later hands to LaunchGame.
            tvPlayers.Nodes(tvPlayers.Nodes.Count - 1).Tag = Server

            players = serverInfoProvider.GetPlayerListFromStatus(strResponse)
            For Each line As String In players
                strPlayerName = serverInfoProvider.GetNameFromPlayerListVal(line)
                strScore = serverInfoProvider.GetScoreFromPlayerListVal(line)
                strPing = serverInfoProvider.GetPingFromPlayerListVal(line)
                ' Colour codes are removed before matching and display, so the filter compares
                ' against the visible name.
                strPlayerName = serverInfoProvider.RemoveColourInformation(strPlayerName)

                If strName.Length > 0 And strPlayerName.Contains(strName) Then
                    tvPlayers.Nodes(tvPlayers.Nodes.Count - 1).Nodes.Add(strPlayerName & " (Score: " & strScore & ", Ping: " & strPing & ")")
                    tvPlayers.Nodes(tvPlayers.Nodes.Count - 1).Nodes(tvPlayers.Nodes(tvPlayers.Nodes.Count - 1).Nodes.Count - 1).NodeFont = playerNodeFont
                ElseIf strName.Length = 0 Then
                    tvPlayers.Nodes(tvPlayers.Nodes.Count - 1).Nodes.Add(strPlayerName & " (Score: " & strScore & ", Ping: " & strPing & ")")
                    tvPlayers.Nodes(tvPlayers.Nodes.Count - 1).Nodes(tvPlayers.Nodes(tvPlayers.Nodes.Count - 1).Nodes.Count - 1).NodeFont = playerNodeFont
                End If

            Next
        Next
        ' Expanding happens after the build so every server shows its players at once.
        For Each node As TreeNode In tvPlayers.Nodes
            node.Expand()
        Next
    End Sub

    Private Sub btnConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        Dim dlgResult As Windows.Forms.DialogResult

        ' A selection is required because GetConnectString reads SelectedNode without checking it.
        If tvPlayers.SelectedNode Is Nothing Then
            MessageBox.Show("Please select a server to join by selecting the player or server name in the list.")
        Else
            ' With no stored path, the game launches only if the path dialog closes with OK.
            ' Cancelling connects to nothing.
            If pathProvider.GetPath() = String.Empty Then
                dlgResult = frmQ3Path.ShowDialog()
                If dlgResult = Windows.Forms.DialogResult.OK Then
                    pathProvider.LaunchGame(GetConnectString())
                End If
            Else
                pathProvider.LaunchGame(GetConnectString())
            End If
        End If
    End Sub

    Private Function GetConnectString() As String
        Dim retVal As String = ""
        ' Player nodes carry no Tag, and VB treats Nothing as equal to "", so a selected player
        ' resolves to its server's Tag. A selected server uses its own. The result stays "" if
        ' neither has one.
        If tvPlayers.SelectedNode.Tag = "" Then
            If tvPlayers.SelectedNode.Parent.Tag <> "" Then
                retVal = tvPlayers.SelectedNode.Parent.Tag
            End If
        Else
            retVal = tvPlayers.SelectedNode.Tag
        End If

        Return retVal

    End Function

    Private Sub SetPathToQuake3ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetPathToQuake3ToolStripMenuItem.Click
        ' Sets the path from the menu without launching anything.
        frmQ3Path.ShowDialog()
    End Sub
End Class

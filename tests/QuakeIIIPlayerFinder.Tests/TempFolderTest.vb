Imports System.Net
Imports System.Net.Sockets

' Forms, the current folder and settings.txt are shared by the whole process: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test in a new temp folder as the current folder, and ends the stand-in servers it
''' started.
''' </summary>
Public MustInherit Class TempFolderTest
    Implements IDisposable

    Private ReadOnly oldFolder As String = Directory.GetCurrentDirectory()
    Private ReadOnly servers As New List(Of Process)
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Protected Sub New()
        Directory.CreateDirectory(Folder)
        Directory.SetCurrentDirectory(Folder)
    End Sub

    Protected Shared Function FreePort() As Integer
        Using probe As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Return CType(probe.Client.LocalEndPoint, IPEndPoint).Port
        End Using
    End Function

    ''' <summary>
    ''' Starts stubs/Quake3Server with a host name, map, max clients and player triples, and gives
    ''' its "address:port" once it listens.
    ''' </summary>
    Protected Function StartServer(ByVal ParamArray status As String()) As String
        Dim port As Integer = FreePort()
        Dim info As New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Quake3Server.exe"),
                                         port & " " & String.Join(" ", status.Select(Function(s) """" & s & """")))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Dim server As Process = Process.Start(info)
        servers.Add(server)
        server.StandardOutput.ReadLine()
        Return "127.0.0.1:" & port
    End Function

    ''' <summary>
    ''' Writes serverlist.txt with these entries and shows the main window, which lists them.
    ''' </summary>
    Protected Shared Function ShowMainWindow(ByVal ParamArray serverList As String()) As frmMain
        File.WriteAllLines("serverlist.txt", serverList)
        Dim window As New frmMain
        window.Show()
        Return window
    End Function

    Protected Shared Function NodeTexts(ByVal nodes As TreeNodeCollection) As String()
        Return nodes.Cast(Of TreeNode)().Select(Function(node) node.Text).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each server As Process In servers
            server.Kill()
        Next
        Directory.SetCurrentDirectory(oldFolder)
        Directory.Delete(Folder, True)
    End Sub

End Class

' Reads a server list file into a public list at construction, one line per entry, and splits
' "host:port" entries into host and port. A read failure shows a message and keeps any lines
' already added.
Imports System.IO

Public Class ServerListParser

    ''' <summary>
    ''' Set before the Try, so it is never Nothing after construction, even when the file cannot be
    ''' read.
    ''' </summary>
    Public ReadOnly ListOfServers As List(Of String)

    Public Sub New(ByVal strPath As String)

            ' Create new list of strings and parse the serverlist.txt file
            ListOfServers = New List(Of String)

        Try

            Dim objReader As New StreamReader(strPath)
            While Not objReader.EndOfStream
                ListOfServers.Add(objReader.ReadLine)
            End While

            objReader.Close()

        Catch ex As Exception

            MessageBox.Show("Could not obtain list of the servers from the serverlist.txt file.")
        End Try

    End Sub


    Public Function GetServerIP(ByVal strServerAddress As String) As String

        Try

            Return strServerAddress.Split(":")(0)

        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetServerPort(ByVal strServerAddress As String) As Integer

        Try

            ' "q3host:27960" gives 27960; an entry with no colon or a non-numeric port gives 0.
            Return Convert.ToInt32(strServerAddress.Split(":")(1))

        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class

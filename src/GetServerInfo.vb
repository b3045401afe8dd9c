Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.IO

Public Class GetServerInfo

    ''' <summary>
    ''' Obtains the status of the server 
    ''' </summary>
    ''' <param name="hostaddress">IP address of the server</param>
    ''' <param name="port">Port of the server</param>
    ''' <returns>String containing the servers info</returns>
    ''' <remarks></remarks>
    Public Function GetServerStatus(ByVal hostaddress As String, ByVal port As Integer)

        dim recieved as Object
        ' Connecting the UDP socket sets the default peer, so Send and Receive need no endpoint.
        Dim socket As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)

        ' The value is in milliseconds. A reply slower than 1 second makes Receive throw, and the
        ' method then returns an empty string.
        socket.ReceiveTimeout = 1000
        ' IPAddress.Parse accepts only numeric addresses. A host name throws here, outside the
        ' Try.
        socket.Connect(IPAddress.Parse(hostaddress), port)
        ' Command
        Dim sendData As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes("xxxxxgetstatus")

        ' Only the five placeholder characters are overwritten. The packet is four 255 bytes, one
        ' 2, then "getstatus" in ASCII.
        sendData(0) = 255
        sendData(1) = 255
        sendData(2) = 255
        sendData(3) = 255
        sendData(4) = 2

        ' Send server command to the server
        socket.Send(sendData, SocketFlags.None)

        ' The upper bound is 65000, so the buffer holds 65001 bytes.
        Dim _recievedata As [Byte]() = New [Byte](65000) {}
        Try
            socket.Receive(_recievedata)
            recieved = System.Text.ASCIIEncoding.ASCII.GetString(_recievedata)
        Catch ex As Exception
            recieved = ""
        End Try

        socket.Close()
        Return recieved

    End Function

    ''' <summary>
    ''' Extracts the list of players from the status response string
    ''' </summary>
    ''' <param name="strResponse">Server status response</param>
    ''' <returns>List containing all players in the server</returns>
    ''' <remarks></remarks>
    Public Function GetPlayerListFromStatus(ByVal strResponse As String) As List(Of String)

        ' Create list to contain player list
        Dim lstPlayers As List(Of String)
        Dim objReader As StringReader
        Dim strPlayer As String

        Try

        ' Create a new list
        lstPlayers = New List(Of String)

        ' Create string reader to process response
        objReader = New StringReader(strResponse)

        ' First 2 lines contain junk
        objReader.ReadLine()
        objReader.ReadLine()

        ' Start reading the players
        Do While objReader.Peek
            strPlayer = objReader.ReadLine
            If strPlayer = "" Then
                ' End of player list reached
                Exit Do
            Else
                lstPlayers.Add(strPlayer)
            End If
        Loop

        objReader.Dispose()

        Return lstPlayers

        Catch ex As Exception
            Return New List(Of String)
        End Try

    End Function

    Public Function GetHostnameFromResponse(ByVal strResponse As String) As String

        Try
            Dim startPos As Integer
            Dim endPos As Integer
            Dim output As String = strResponse

            ' 12 is the length of "sv_hostname\". For "\sv_hostname\My Server\mapname\q3dm17" this
            ' gives "My Server" before colour codes are stripped. The value ends at the next
            ' backslash or at the end of the line. A missing key or any exception returns "".
            startPos = (output.IndexOf("sv_hostname\")) + 12
            If startPos < 12 Then Return ""
            endPos = output.IndexOfAny(New Char() {"\"c, ControlChars.Lf}, startPos)
            output = output.Substring(startPos, endPos - startPos)
            output = RemoveColourInformation(output)

            Return output

        Catch ex As Exception
            Return ""
        End Try

    End Function

    Public Function GetMapFromResponse(ByVal strResponse As String) As String

        Try
            Dim startPos As Integer
            Dim endPos As Integer
            Dim output As String = strResponse

            ' 8 is the length of "mapname\".
            startPos = (output.IndexOf("mapname\")) + 8
            If startPos < 8 Then Return ""
            endPos = output.IndexOfAny(New Char() {"\"c, ControlChars.Lf}, startPos)
            output = output.Substring(startPos, endPos - startPos)

            Return output

        Catch ex As Exception
            Return ""
        End Try

    End Function

    Public Function GetMaxClientsFromResponse(ByVal strResponse As String) As String

        Try
            Dim startPos As Integer
            Dim endPos As Integer
            Dim output As String = strResponse

            ' 14 is the length of "sv_maxclients\". The value is returned as text, not a number.
            startPos = (output.IndexOf("sv_maxclients\")) + 14
            If startPos < 14 Then Return ""
            endPos = output.IndexOfAny(New Char() {"\"c, ControlChars.Lf}, startPos)
            output = output.Substring(startPos, endPos - startPos)

            Return output

        Catch ex As Exception
            Return ""
        End Try

    End Function

    Public Function GetScoreFromPlayerListVal(ByVal strPlayerListItem As String) As String

        Return strPlayerListItem.Split(" ")(0)

    End Function

    Public Function GetPingFromPlayerListVal(ByVal strPlayerListItem As String) As String

        ' Throws IndexOutOfRangeException when the item has no space.
        Return strPlayerListItem.Split(" ")(1)

    End Function

    Public Function GetNameFromPlayerListVal(ByVal strPlayerListItem As String) As String

        Dim strParts As String()
        Dim strPlayerName As String

        strParts = strPlayerListItem.Split(" ")
        strPlayerName = String.Empty

        ' Rejoins every part from the third on. For 12 50 "Big Guy" this returns " Big Guy", with
        ' a leading space.
        For i As Integer = 2 To strParts.Length - 1 Step 1
            strPlayerName = strPlayerName & " " & strParts(i)
        Next

        strPlayerName = strPlayerName.Replace("""", String.Empty)

        Return strPlayerName

    End Function

    Public Function RemoveColourInformation(ByVal strName As String) As String

        ' Drops each caret together with the character after it, so "^1Red^7Man" becomes "RedMan".
        Return Regex.Replace(strName, "\^.", "", RegexOptions.IgnoreCase)

    End Function

End Class

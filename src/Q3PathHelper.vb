Imports System.Diagnostics
Imports System.IO

Public Class Q3PathHelper

    ''' <summary>
    ''' Saves the path of the Quake 3 executable.
    ''' </summary>
    ''' <param name="strPath">Path to the Quake 3 executable.</param>
    ''' <remarks></remarks>
    Public Sub SetPath(ByVal strPath As String)

        Dim objLines() As String
        Dim q3ExeFound As Boolean = False

        ' Read all lines
        If File.Exists("settings.txt") = True Then
            objLines = File.ReadAllLines("settings.txt")
        Else
            objLines = New String() {}
        End If

        ' Look for q3exe line
        For i As Integer = 0 To objLines.Length - 1 Step 1

            ' Matches "Q3Exe=" anywhere in the line. Only the first match is replaced, and all
            ' other lines are kept.
            If objLines(i).Contains("Q3Exe=") = True Then
                objLines(i) = "Q3Exe=" & strPath
                q3ExeFound = True
                Exit For
            End If
        Next

        ' Add the q3exe line when it is missing
        If q3ExeFound = False Then
            ' VB takes the upper bound here, so the array grows by exactly one element.
            ReDim Preserve objLines(objLines.Length)
            objLines(objLines.Length - 1) = "Q3Exe=" & strPath
        End If

        ' Write file
        File.WriteAllLines("settings.txt", objLines)

    End Sub

    Public Function GetPath() As String

        Dim strQ3Path As String = ""
        Dim strLines() As String

        ' Check if settings file exists
        If File.Exists("settings.txt") = True Then

            ' Read all lines
            strLines = File.ReadAllLines("settings.txt")

            ' Look for q3exe line
            For i As Integer = 0 To strLines.Length - 1 Step 1

                If strLines(i).Contains("Q3Exe=") = True Then
                    ' Removing six characters strips "Q3Exe=" only when the line starts with it.
                    strQ3Path = strLines(i).Remove(0, 6)
                    Exit For
                End If

            Next
        End If

        ' Returns "" when the file or the line is missing.
        Return strQ3Path

    End Function

    Public Function GetConnectPath(ByVal strServer As String) As String

        Return GetPath() & " +connect " & strServer

    End Function

    Public Function GetFolderFromPath(ByVal strPath As String) As String

        Dim startPos As Integer
        Dim endPos As Integer
        Dim output As String = strPath

        startPos = 0
        ' For "C:\Games\q3.exe" this gives "C:\Games". With no backslash, including an empty path,
        ' Substring gets length -1 and throws ArgumentOutOfRangeException.
        endPos = output.LastIndexOf("\")
        output = output.Substring(startPos, endPos - startPos)

        Return output

    End Function

    Public Sub LaunchGame(ByVal connectString As String)

        Dim strQ3ExePath As String = GetPath()
        Dim strQ3Folder As String = GetFolderFromPath(strQ3ExePath)

        Dim objProcess As New Process

        ' Quake needs to run with the working directory of the Quake Folder.
        objProcess.StartInfo.WorkingDirectory = strQ3Folder
        ' Path of executable
        objProcess.StartInfo.FileName = strQ3ExePath
        ' Once launched connects to the Quake 3 server
        objProcess.StartInfo.Arguments = "+connect " & connectString
        ' Start process
        objProcess.Start()
        objProcess.Dispose()

    End Sub

End Class

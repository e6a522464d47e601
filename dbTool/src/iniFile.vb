Imports System.IO
Imports System.Text

''' <summary>
''' Reads and writes a Windows style .ini file: [Section] lines, each followed by Key=Value lines.
''' Section and key names compare without regard to case, and a missing file, section or key
''' gives the default. Values are stored as written, so text from SimpleCrypt reads back unchanged.
''' </summary>
Public Class iniFile

    Private mstrPath As String

    Public Sub New(ByVal strPath As String)
        mstrPath = strPath
    End Sub

    Public Function GetString(ByVal strSection As String, ByVal strKey As String, ByVal strDefault As String) As String
        Dim lines As List(Of String) = ReadLines()
        Dim intLine As Integer = FindKey(lines, strSection, strKey)

        If intLine < 0 Then Return strDefault
        Return lines(intLine).Substring(lines(intLine).IndexOf("="c) + 1)
    End Function

    ''' <summary>
    ''' Replaces the value of the key, or adds the key, the section and the file as needed.
    ''' </summary>
    Public Sub WriteString(ByVal strSection As String, ByVal strKey As String, ByVal strValue As String)
        Dim lines As List(Of String) = ReadLines()
        Dim intLine As Integer = FindKey(lines, strSection, strKey)

        If intLine >= 0 Then
            lines(intLine) = lines(intLine).Substring(0, lines(intLine).IndexOf("="c) + 1) & strValue
        Else
            intLine = FindSection(lines, strSection)
            If intLine < 0 Then
                lines.Add("[" & strSection & "]")
                intLine = lines.Count - 1
            End If
            ' The new key goes after the last line of its section.
            intLine = intLine + 1
            Do While intLine < lines.Count AndAlso Not lines(intLine).Trim.StartsWith("[")
                intLine = intLine + 1
            Loop
            lines.Insert(intLine, strKey & "=" & strValue)
        End If
        File.WriteAllLines(mstrPath, lines.ToArray, Encoding.UTF8)
    End Sub

    ''' <summary>
    ''' A missing file reads as no lines. File.Exists is not asked: under Mono it does not map a
    ''' Windows path such as "c:\data.ini" as reading and writing do.
    ''' </summary>
    Private Function ReadLines() As List(Of String)
        Try
            Return New List(Of String)(File.ReadAllLines(mstrPath, Encoding.UTF8))
        Catch ex As IOException
            Return New List(Of String)
        End Try
    End Function

    Private Function FindSection(ByVal lines As List(Of String), ByVal strSection As String) As Integer
        For intLine As Integer = 0 To lines.Count - 1
            If String.Compare(lines(intLine).Trim, "[" & strSection & "]", True) = 0 Then Return intLine
        Next
        Return -1
    End Function

    Private Function FindKey(ByVal lines As List(Of String), ByVal strSection As String, ByVal strKey As String) As Integer
        Dim intLine As Integer = FindSection(lines, strSection)

        If intLine < 0 Then Return -1
        For intLine = intLine + 1 To lines.Count - 1
            If lines(intLine).Trim.StartsWith("[") Then Exit For
            Dim intEquals As Integer = lines(intLine).IndexOf("="c)
            If intEquals > 0 AndAlso String.Compare(lines(intLine).Substring(0, intEquals).Trim, strKey, True) = 0 Then Return intLine
        Next
        Return -1
    End Function

End Class

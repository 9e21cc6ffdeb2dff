' Stand-in for the Windows kernel32 profile functions (GetPrivateProfileString,
' GetPrivateProfileInt and WritePrivateProfileString), which can't be loaded here. It reads and
' writes the real INI file: [Section] and Key=Value lines, names matched without regard to case.
Module ProfileFunctions

    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
                                            ByVal lpReturnedString As StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim strValue As String = If(ReadValue(lpAppName, lpKeyName, lpFileName), lpDefault)

        ' The buffer keeps room for the terminating null of the Windows function.
        If strValue.Length > nSize - 1 Then
            strValue = strValue.Substring(0, Math.Max(nSize - 1, 0))
        End If

        lpReturnedString.Clear().Append(strValue)
        Return strValue.Length
    End Function

    Public Function GetPrivateProfileInt(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
        Dim strValue As String = ReadValue(lpAppName, lpKeyName, lpFileName)

        If strValue Is Nothing Then
            Return nDefault
        End If

        ' Only the value's leading digits count; a value without any gives 0.
        Dim strDigits As String = Regex.Match(strValue, "^-?\d+").Value
        If strDigits = "" Then
            Return 0
        End If
        Return CInt(strDigits)
    End Function

    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Boolean
        Dim lines As List(Of String) = ReadLines(lpFileName)
        Dim intSectionEnd As Integer
        Dim intLine As Integer = FindKey(lines, lpAppName, lpKeyName, intSectionEnd)

        If intLine >= 0 Then
            lines(intLine) = lpKeyName & "=" & lpString
        ElseIf intSectionEnd >= 0 Then
            lines.Insert(intSectionEnd, lpKeyName & "=" & lpString)
        Else
            lines.Add("[" & lpAppName & "]")
            lines.Add(lpKeyName & "=" & lpString)
        End If

        File.WriteAllLines(lpFileName, lines)
        Return True
    End Function

    Private Function ReadValue(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpFileName As String) As String
        Dim lines As List(Of String) = ReadLines(lpFileName)
        Dim intLine As Integer = FindKey(lines, lpAppName, lpKeyName, 0)

        If intLine < 0 Then
            Return Nothing
        End If
        Return lines(intLine).Substring(lines(intLine).IndexOf("=") + 1).Trim()
    End Function

    Private Function ReadLines(ByVal lpFileName As String) As List(Of String)
        If Not File.Exists(lpFileName) Then
            Return New List(Of String)
        End If
        Return New List(Of String)(File.ReadAllLines(lpFileName))
    End Function

    ''' <summary>
    ''' Gives the index of the key's line in the section, or -1. intSectionEnd is set to the line
    ''' after the section's header or its last key, or -1 when the section is missing.
    ''' </summary>
    Private Function FindKey(ByVal lines As List(Of String), ByVal lpAppName As String, ByVal lpKeyName As String, ByRef intSectionEnd As Integer) As Integer
        Dim blnInSection As Boolean = False
        intSectionEnd = -1

        For i = 0 To lines.Count - 1
            Dim strLine As String = lines(i).Trim()

            If strLine.StartsWith("[") Then
                blnInSection = String.Equals(strLine.Trim("["c, "]"c).Trim(), lpAppName, StringComparison.OrdinalIgnoreCase)
                If blnInSection Then intSectionEnd = i + 1

            ElseIf blnInSection And strLine.Contains("=") Then
                intSectionEnd = i + 1
                If String.Equals(strLine.Substring(0, strLine.IndexOf("=")).Trim(), lpKeyName, StringComparison.OrdinalIgnoreCase) Then
                    Return i
                End If
            End If
        Next i

        Return -1
    End Function

End Module

''' <summary>
''' Reads settings from INI files laid out as Windows writes them: [Section] lines followed by
''' key=value lines.
''' </summary>
Public Class cIniFile

    ''' <summary>
    ''' Returns the value of sKey in section sSection of sFile, or "" when the file, the section or
    ''' the key is missing. Section and key names ignore case, and spaces around names and values
    ''' are dropped.
    ''' </summary>
    Public Shared Function ReadIni(ByVal sFile As String, ByVal sSection As String, ByVal sKey As String) As String
        Dim bInSection As Boolean = False
        Dim sLine As String
        Dim nPos As Integer

        If Not My.Computer.FileSystem.FileExists(sFile) Then Return ""
        For Each sLine In IO.File.ReadAllLines(sFile)
            sLine = Trim(sLine)
            If sLine.StartsWith("[") And sLine.EndsWith("]") Then
                bInSection = String.Equals(Trim(Mid(sLine, 2, Len(sLine) - 2)), Trim(sSection), StringComparison.OrdinalIgnoreCase)
            ElseIf bInSection Then
                nPos = InStr(sLine, "=")
                If nPos > 1 AndAlso String.Equals(Trim(Left(sLine, nPos - 1)), Trim(sKey), StringComparison.OrdinalIgnoreCase) Then
                    Return Trim(Mid(sLine, nPos + 1))
                End If
            End If
        Next
        Return ""
    End Function
End Class

''' <summary>
''' Text helpers for stripping control characters, counting substring occurrences, loading a file
''' with whitespace normalised, and finding an item in a combo box.
''' </summary>
Module MdFunction
    Public Function CleanFromChr(sTesto As String) As String
        Dim tmp As String
        Dim tmpC As String
        Dim i As Integer
        tmpC = ""
        For i = 1 To Len(sTesto)
            tmp = Mid(sTesto, i, 1)
            ' Codes below 25 are dropped, which removes tab, line feed and carriage return but
            ' keeps codes 25 to 31; e.g. "A" & vbTab & "B" gives "AB".
            If Asc(tmp) < 25 Then tmp = ""
            tmpC = tmpC + tmp
        Next i
        CleanFromChr = tmpC
    End Function
    
    ' *** - - - - - -    conta il n. stringhe mirate in un testo     - - - - - - ***
    Public Function CountChar(sTesto As String, sChar As String) As Long
        Dim i As Integer
        Dim iPosChar As Integer = 0

        Do
            ' The next search starts one past the last hit, so overlapping matches count: "aaa"
            ' searched for "aa" gives 2.
            iPosChar = InStr(iPosChar + 1, sTesto, sChar)
            If iPosChar > 0 Then
                i += 1
            Else
                Return i
            End If
        Loop

    End Function

    Public Function GetTextFromFile(sNomeFile As String) As String
        Dim txt As System.IO.StreamReader = New IO.StreamReader(sNomeFile)
        GetTextFromFile = txt.ReadToEnd
        txt.Close()
        txt = Nothing

        Do While GetTextFromFile.Contains(vbTab)
            GetTextFromFile = GetTextFromFile.Replace(vbTab, "")
        Loop

        Do While GetTextFromFile.Contains(vbCrLf + vbCrLf)
            GetTextFromFile = GetTextFromFile.Replace(vbCrLf + vbCrLf, vbCrLf)
        Loop

        ' Each pass only halves runs of spaces, hence the loop: three spaces become two, then one.
        Do While GetTextFromFile.Contains("  ")
            GetTextFromFile = GetTextFromFile.Replace("  ", " ")
        Loop

        Do While GetTextFromFile.Contains(": " + vbCrLf)
            GetTextFromFile = GetTextFromFile.Replace(": " + vbCrLf, ": ")
        Loop

    End Function

    Public Function Search_ComboBox(sSearch As String, TmpCombo As ComboBox, Optional bSelect As Boolean = False) As Boolean
        Dim i As Integer
        Search_ComboBox = False
        For i = 0 To TmpCombo.Items.Count - 1
            If TmpCombo.Items(i).ToString = sSearch Then
                ' The loop does not stop at a match, so with duplicate items the last match ends
                ' up selected.
                If bSelect Then TmpCombo.SelectedIndex = i
                Search_ComboBox = True
            End If
        Next
    End Function
End Module

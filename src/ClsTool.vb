''' <summary>
''' Resolves the per-user working folder under local application data, letting the user pick a
''' profile folder when profili.ini exists, then creates its temp subfolder and publishes both paths
''' in the TEMP_PATH and PRIVATE_PATH globals. The chosen profile folder replaces the base folder
''' for everything that follows.
''' </summary>
Public Class ClsTool
    ''' <summary>
    ''' Creates the SelreliaPro and temp folders when absent and sets TEMP_PATH and PRIVATE_PATH.
    ''' </summary>
    Public Function GetAppDataFolder() As String
        GetAppDataFolder = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

        If Not My.Computer.FileSystem.DirectoryExists(GetAppDataFolder & "\SelreliaPro\") Then
            My.Computer.FileSystem.CreateDirectory(GetAppDataFolder & "\SelreliaPro")
        End If

        GetAppDataFolder = GetAppDataFolder & "\SelreliaPro"
        If (My.Computer.FileSystem.FileExists(GetAppDataFolder & "\profili.ini")) Then
            ' An empty result from the profile dialog ends the whole application here rather than
            ' falling back to the base folder.
            GetAppDataFolder = SelezionaProfilo(GetAppDataFolder)
            If (GetAppDataFolder = "") Then
                MsgBox("Nessun profilo selezionato, operazione annullata", MsgBoxStyle.Exclamation, "Selezione Profilo")
                End
            End If
        End If

        If Not My.Computer.FileSystem.DirectoryExists(GetAppDataFolder & "\temp\") Then
            My.Computer.FileSystem.CreateDirectory(GetAppDataFolder & "\temp")
        End If
        TEMP_PATH = GetAppDataFolder & "\temp"
        PRIVATE_PATH = GetAppDataFolder

    End Function

    Public Function SelezionaProfilo(sPath As String) As String
        SelezionaProfilo = ""
        Dim numProfili As Integer
        Dim sTMP As String
        Dim sProtset As String = sPath & "\profili.ini"
        ' The form receives the base folder in Tag, and whatever Tag holds after the dialog closes
        ' is the returned folder.
        FrmProfili.Tag = sPath

        '----- leggo e carico gli eventuali protset presenti in elenco
        Dim profili As Boolean = False
        ' Keys are read as 1, 2, 3 and so on, and the loop stops at the first empty value, so
        ' entries after a gap are ignored.
        Do
            numProfili += 1
            sTMP = cIniFile.ReadIni(sProtset, "Profili", numProfili.ToString())
            If sTMP > "" Then
                FrmProfili.cmbProfili.Items.Add(sTMP)
                profili = True
            End If
        Loop While sTMP > ""
        If profili Then
            FrmProfili.cmbProfili.SelectedIndex = 0

            FrmProfili.ShowDialog()
            SelezionaProfilo = FrmProfili.Tag
            FrmProfili.Close()
        Else
            SelezionaProfilo = sPath
        End If

    End Function

End Class

Imports System.Data.OleDb

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the ID of the section with this description, creating the section when none exists.
    ''' The description is cut to 255 characters first, so the lookup and the insert use the same
    ''' value.
    ''' </summary>
    Private Function GetSezione(ByVal sDescrizione As String) As Long
        Dim sSQL As String
        Dim sSQLInsert As String
        Dim cmd As OleDbCommand
        Dim rsLocal As OleDbDataReader
        Dim nRetVal As Long
        sDescrizione = Set2MaximumLen(sDescrizione, 255)

        nRetVal = 0
        sSQL = "SELECT uf_id_sezione FROM ax_uffici_sezioni WHERE uf_desc_sezione = ?"
        cmd = New OleDbCommand(sSQL, CNALEX)
        cmd.Parameters.AddWithValue("uf_desc_sezione", sDescrizione)

        rsLocal = cmd.ExecuteReader()


        If rsLocal.HasRows Then
            rsLocal.Read()
            ' Ho trovato la sezione ritorno il suo ID
            nRetVal = rsLocal.Item("uf_id_sezione")
            rsLocal.Close()
        Else

            rsLocal.Close()
            rsLocal = Nothing

            cmd = Nothing
            sSQLInsert = "INSERT Into ax_uffici_sezioni (uf_desc_sezione) Values (?)"
            sSQL = "SELECT @@Identity"
            Using cmdInsert As OleDbCommand = New OleDbCommand(sSQLInsert, CNALEX)
                cmdInsert.CommandType = CommandType.Text
                cmdInsert.Parameters.AddWithValue("uf_desc_sezione", sDescrizione)
                cmdInsert.ExecuteNonQuery()

                cmdInsert.CommandText = sSQL

                ' This runs on the same connection right after the insert, so @@Identity yields
                ' the ID just created.
                nRetVal = cmdInsert.ExecuteScalar

            End Using

        End If
        GetSezione = nRetVal
    End Function

    ''' <summary>
    ''' Adds one agenda entry marked as coming from POLISWEB. The same responsible goes in both
    ''' responsible columns, and the same proceeding ID goes in both proceeding columns.
    ''' </summary>
    Private Function Insert_Scadenza(ByVal sData As String _
                    , ByVal nResp As Long _
                    , ByVal nIdPratica As Long _
                    , ByVal nIdAna As Long _
                    , ByVal nPu_Id As Long _
                    , ByVal sDescr As String _
                    , ByVal flagUdienza As Boolean)

        ' Lead-day text that is not a number counts as 0 days, as the settings save it.
        Dim np_giorni_preavviso As Double = Val(txtGiorniPreAvviso.Text)
        Dim sql As String = "INSERT Into ax_agenda " _
                & "(data_ora_scadenza" _
                & ",id_anagrafe" _
                & ",completata" _
                & ",rinvio" _
                & ",tipo" _
                & ",id_stato" _
                & ",pr_id_pratica" _
                & ",re_id_responsabile" _
                & ",re_id_resp_udienza" _
                & ",pu_id_proc" _
                & ",pu_id_proc_master" _
                & ", data_ora_preavviso" _
                & ", rtf_descrizione_attivita" _
                & ", descrizione_attivita" _
                & ", provenienza, udienza) " _
                & "Values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"


        ' OleDb binds "?" placeholders by position, so these parameters must stay in the same
        ' order as the column list. Their names play no part in binding.
        Using cmd As OleDbCommand = New OleDbCommand(sql, CNALEX)
            cmd.CommandType = CommandType.Text
            With cmd.Parameters()
                .AddWithValue("data_ora_scadenza", sData)
                .AddWithValue("id_anagrafe", nIdAna)
                .AddWithValue("completata", False)
                .AddWithValue("rinvio", False)
                .AddWithValue("tipo", "T")
                .AddWithValue("id_stato", 0)
                .AddWithValue("pr_id_pratica", nIdPratica)
                .AddWithValue("re_id_responsabile", nResp)
                .AddWithValue("re_id_resp_udienza", nResp)
                .AddWithValue("pu_id_proc", nPu_Id)
                .AddWithValue("pu_id_proc_master", nPu_Id)
                ' The reminder is the deadline minus the lead days. For example, a deadline on day
                ' 20 with 5 lead days gives a reminder on day 15.
                .AddWithValue("data_ora_preavviso", DateAdd("d", -np_giorni_preavviso, sData))
                .AddWithValue("rtf_descrizione_attivita", sDescr)
                .AddWithValue("descrizione_attivita", sDescr)
                .AddWithValue("provenienza", "POLISWEB")
                .AddWithValue("udienza", flagUdienza)
            End With

            cmd.ExecuteNonQuery()
        End Using

        ' Always returns Nothing, so callers get no result from it.
        Insert_Scadenza = Nothing

    End Function

    ''' <summary>
    ''' True when a POLISWEB entry already exists for this file, date and hearing flag. Entries from
    ''' any other source never count as duplicates.
    ''' </summary>
    Private Function Scadenza_Exist(ByVal nIdPratica As Long _
                    , ByVal sData As String _
                    , ByVal sDescrizione As String _
                    , ByVal bUdienza As Integer) As Boolean

        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader
        Dim sSQL As String
        Dim bRetVal As Boolean
        ' A non-blank description matches as a prefix (text%), so a stored description that starts
        ' with it counts. A blank one drops the description test, so any entry on that date
        ' matches.
        If Len(Trim(sDescrizione)) > 0 Then

            sSQL = "SELECT id_scadenza FROM ax_agenda WHERE " _
                                      & " (pr_id_pratica = " & nIdPratica & ")" _
                                      & " AND " _
                                      & " (descrizione_attivita LIKE ?)" _
                                      & " AND " _
                                      & " (udienza = " & bUdienza & ")" _
                                      & " AND " _
                                      & " (data_ora_scadenza = ?)" _
                                      & " AND " _
                                      & " (provenienza = '" & "POLISWEB" & "') "
        Else
            sSQL = "SELECT id_scadenza FROM ax_agenda WHERE " _
                                      & " (pr_id_pratica = " & nIdPratica & ")" _
                                      & " AND " _
                                      & " (udienza = " & bUdienza & ")" _
                                      & " AND " _
                                      & " (data_ora_scadenza = ?)" _
                                      & " AND " _
                                      & " (provenienza = '" & "POLISWEB" & "') "

        End If
        bRetVal = False
        cmd = New OleDbCommand(sSQL, CNALEX)
        ' Added in placeholder order: description first, then date.
        If Len(Trim(sDescrizione)) > 0 Then
            cmd.Parameters.AddWithValue("descrizione_attivita", sDescrizione & "%")
        End If
        cmd.Parameters.AddWithValue("data_ora_scadenza", sData)
        rs = cmd.ExecuteReader()
        If rs.HasRows Then

            bRetVal = True

        End If
        rs.Close()
        rs = Nothing
        cmd = Nothing
        Scadenza_Exist = bRetVal
    End Function

    Private Sub RdbtTipoScelta_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub Lst_A_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lst_A.SelectedIndexChanged

    End Sub

    Private Sub cmdParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Index 2 is the third tab, so this throws if the control has fewer than three.
        TabAcq.TabPages(2).Capture = True
        TabAcq.TabPages(2).Select()
        TabAcq.TabPages(2).Show()
    End Sub

    Private Sub InfoEVersioneToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoEVersioneToolStripMenuItem.Click

        MsgBox("MelroNix per PolisWeb Versione " & My.Application.Info.Version.ToString, vbInformation)
    End Sub

    Private Sub HelpdeskSelreliaProToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpdeskSelreliaProToolStripMenuItem.Click
        Help.ShowHelp(Me, "http://helpdesk.example/", "")

    End Sub

    Private Sub VisualizzaGuidaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualizzaGuidaToolStripMenuItem.Click
        Help.ShowHelp(Me, helpfile, HelpNavigator.Index)
    End Sub

    ''' <summary>
    ''' Copies the file in txtFileName into the selected folder, under the name taken from
    ''' txtNomeFile.
    ''' </summary>
    Private Sub cmdAddFileSelreliaPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddFileSelreliaPro.Click
        Dim i As Integer
        Dim sFullName As String

        ' With no folder chosen, nothing is copied or deleted.
        If lstCartelle.SelectedItems.Count = 0 Then
            MsgBox("Nessuna Cartella di Destinazione è Selezionata")
            Exit Sub
        End If

        ' Walks back from the end to the last backslash to keep only the file name. For example,
        ' "C:\dl\atto.pdf" gives "atto.pdf", and text with no backslash is kept whole.
        For i = txtNomeFile.Text.Length To 1 Step -1
            If Mid(txtNomeFile.Text, i, 1) = "\" Then
                Exit For
            Else
                sFullName = Mid(txtNomeFile.Text, i, 1) & sFullName
            End If
        Next

        sFullName = lstCartelle.SelectedItem.ToString & "\" & sFullName

        ' The source is deleted only once it was copied, so an already filed name keeps the
        ' download. End then closes the whole application.
        If My.Computer.FileSystem.FileExists(sFullName) Then
            MsgBox("File esiste già")
        Else
            My.Computer.FileSystem.CopyFile(txtFileName, sFullName)
            MsgBox("File archiviato con successo")
            My.Computer.FileSystem.DeleteFile(txtFileName)
        End If
        End

    End Sub

    ''' <summary>
    ''' Drops trailing spaces, then keeps at most maxLen characters. For example, 300 characters
    ''' with maxLen 255 become the first 255.
    ''' </summary>
    Private Function Set2MaximumLen(ByVal Stringa As String, ByVal maxLen As Integer) As String

        Stringa = RTrim(Stringa)
        If Len(Stringa) > maxLen Then
            Stringa = Mid(Stringa, 1, maxLen)
        End If
        Set2MaximumLen = Stringa

    End Function

End Class

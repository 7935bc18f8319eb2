' Finds dossiers in the database, fills LstPratiche with them and switches the form between
' choosing an existing dossier and creating a new one. Search_Pratiche turns each row of LstMemory
' into OR-joined conditions, with Estrapola_Campo mapping ordinary keys to dossier columns. It
' then runs a header query followed by a reference-name query and merges their rows without
' duplicates. Cerca_Pratica is the typed search from TxtSearch and CmbCerca. Both searches add
' rows through AddListPrat, which calls Get_Cliente_From_Pratica once per row, and every query
' runs on the connection CNALEX.
#Region "Imports"
Imports System.Data.OleDb
#End Region

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The header query and the reference query are each limited by a row count that carries on
    ''' from one query to the next. search_chk records whether either query returned any row, and
    ''' the form's mode is chosen from it at the end.
    ''' </summary>
    Private Sub Search_Pratiche()
        Dim CMD As OleDbCommand
        Dim RSP As OleDbDataReader
        Dim Nrec As Integer = 0
        Dim search_chk As Boolean = False
        Dim itm As ListViewItem
        Dim Str_Campo As String
        Dim cTxtOriginale As String
        Dim SelectStr As String
        Dim Wh_He As String 'ricerca nella tabella intestazioni
        Dim wh_rif As String 'ricerca nella tabella dei riferimenti
        Dim nId As Long
        SelectStr =
        "SELECT " &
        "ax_pratiche.*, ax_materie.materia, ax_uffici_sezioni.uf_desc_sezione, ax_stato.Descrizione_stato " &
        "FROM  ax_pratiche LEFT OUTER JOIN " &
        "ax_stato ON dbo.ax_pratiche.pr_stato = ax_stato.id_stato LEFT OUTER JOIN " &
        "ax_uffici_sezioni ON ax_pratiche.pr_id_uf_sezione = ax_uffici_sezioni.uf_id_sezione LEFT OUTER JOIN " &
        "ax_materie ON ax_pratiche.pr_materia = ax_materie.id_materia " &
        "WHERE "

        Dim SelectStrR2 As String = "SELECT ax_prat_rif.pr_id_pratica,ax_prat_rif.id_anagrafe, ax_pratiche.*, ax_nomi.ragione_sociale FROM ax_nomi INNER JOIN ax_prat_rif ON ax_nomi.id_anagrafe = ax_prat_rif.id_anagrafe INNER JOIN ax_pratiche ON ax_prat_rif.pr_id_pratica = ax_pratiche.pr_id_pratica WHERE "

        'verifico quale sia la lista id che intendo confrontare
        Try

            'preparo la ricerca nella tabella intestazioni
            For Each itm In Me.LstMemory.Items
                'Quantomeno nella prima parte
                nId = itm.Text

                'verifico che il campo sia un campo di ricerca
                Str_Campo = "SELECT * FROM ax_pw_parametri_dettagli WHERE Id = " & nId
                ' Looks up the parameter record whose Id is the number in the first column of the
                ' LstMemory row; text that is not numeric fails when it is converted to nId.
                CMD = New OleDbCommand(Str_Campo, CNALEX)
                RSP = CMD.ExecuteReader
                If RSP.HasRows Then
                    RSP.Read()
                    ' Only rows flagged as search fields add a condition; the other rows are just
                    ' closed and skipped.
                    If RSP("campo_ricerca") = True Then
                        'Verifico se il flag è altrimenti 
                        cTxtOriginale = itm.SubItems(3).Text
                        ' Doubles single quotes so the value can sit inside a quoted SQL literal,
                        ' for example O'Neil becomes O''Neil.
                        cTxtOriginale = Replace(cTxtOriginale, "'", "''")
                        Dim nTipoCampoSpeciale As Object
                        ' Type 1 goes to the reference query as a name LIKE test, types 3, 4 and 5
                        ' go to the header query as equality tests on section, matter and status,
                        ' and any other type is mapped to a dossier column.
                        nTipoCampoSpeciale = RSP("tipo_campo_speciale")
                        ' ricerca normale per un campo speciale
                        If nTipoCampoSpeciale = 1 Then
                            ' Conditions are joined with OR, so a row matching any one of them is
                            ' returned; the first condition gets no leading OR because Len of an
                            ' unset string is 0.
                            If Len(wh_rif) > 0 Then wh_rif &= " OR "
                            'verifico se è un campo speciale
                            wh_rif &= "(ragione_sociale LIKE '%" & cTxtOriginale & "%')"
                        ElseIf nTipoCampoSpeciale = 3 Then
                            If Len(Wh_He) > 0 Then Wh_He &= " OR "
                            'verifico se è un campo speciale
                            Wh_He &= " (uf_desc_sezione = '" & cTxtOriginale & "') "
                        ElseIf nTipoCampoSpeciale = 4 Then
                            If Len(Wh_He) > 0 Then Wh_He &= " OR "
                            'verifico se è un campo speciale
                            Wh_He &= " (materia = '" & cTxtOriginale & "') "
                        ElseIf nTipoCampoSpeciale = 5 Then
                            If Len(Wh_He) > 0 Then Wh_He &= " OR "
                            'verifico se è un campo speciale
                            Wh_He &= " (Descrizione_stato = '" & cTxtOriginale & "') "
                        Else
                            Str_Campo = Estrapola_Campo(RSP("Assegnazione").ToString) 'Traduce la chiave Etrix in campo pratica SQL
                            ' When no mapping exists, Estrapola_Campo returns "0", and the jump
                            ' skips this row but still closes its reader at Fine.
                            If Str_Campo = "0" Then GoTo Fine
                            If Len(Wh_He) > 0 Then Wh_He &= " OR "
                            'verifico se è un campo speciale
                            If Str_Campo = "pr_rifnum" Then
                                ' A reference number such as 12/2020 matches as '12/2020', as
                                ' '122020' with the slashes removed, or by the prefix LIKE '12%'.
                                Wh_He &= " (" & Str_Campo & " = '" & cTxtOriginale & "') OR (" & Str_Campo & " = '" & Replace(cTxtOriginale, "/", "") & "') OR (" & Str_Campo & " LIKE '" & Split(cTxtOriginale, "/")(0) & "%') "
                            Else
                                ' A value with two slashes and 13 characters, such as 01/02/2020
                                ' 10, is padded to 01/02/2020 10:00:00 so that it reads as a full
                                ' time.
                                If CountChar(cTxtOriginale, "/") = 2 And Len(cTxtOriginale) = 13 Then
                                    cTxtOriginale = cTxtOriginale & ":00:00"
                                    Wh_He &= " (" & Str_Campo & " = '" & cTxtOriginale & "') "
                                Else
                                    Wh_He &= " (" & Str_Campo & " = '" & cTxtOriginale & "') "
                                End If
                            End If
                        End If
                    End If

                End If
' The reader is closed and cleared on every pass, so the Finally block only closes one that was
' left open by an exception.
Fine:
                RSP.Close()
                RSP = Nothing
                CMD = Nothing
            Next

        Finally
            ' After a failure the reader of that item is still open.
            If Not RSP Is Nothing Then RSP.Close()
        End Try

        Me.LstPratiche.Items.Clear()
        ' With no header condition, a dossier is matched when its non-empty pr_rifnum appears
        ' inside Testo_Acq, for example 123/2021 inside "Rif. 123/2021 del".
        If Wh_He = "" Then Wh_He = "  ( CHARINDEX(pr_rifnum, '" & Replace(Testo_Acq, "'", "''") & "') > 0   AND isnull(pr_rifnum,'') > ''  ) "
        ' In the same way, a reference matches when its trimmed name appears inside Testo_Acq.
        If wh_rif = "" Then wh_rif = " CHARINDEX(RTRIM(ragione_sociale), '" & Replace(Testo_Acq, "'", "''") & "') > 0  "

        CMD = New OleDbCommand(SelectStr & Wh_He, CNALEX)
        RSP = CMD.ExecuteReader
        If RSP.HasRows = True Then

            Do While RSP.Read()
                search_chk = True
                ' A row that fails to add, such as one with no code, is skipped.
                Try
                    AddListPrat(RSP("pr_id_pratica"), RSP("pr_codice"), RSP("pr_oggetto"), Get_Cliente_From_Pratica(RSP("pr_id_pratica")))
                Catch ex As Exception

                End Try
                Nrec = Nrec + 1
                ' Nrec counts rows even when adding them fails, so this loop stops after the 26th
                ' row.
                If Nrec > 25 Then Exit Do

            Loop
        End If
        RSP.Close()
        RSP = Nothing
        CMD = Nothing

        ' Nrec continues from the header loop, and here it counts only rows that were added, so
        ' the combined list stops once the count passes 50.
        CMD = New OleDbCommand(SelectStrR2 & wh_rif, CNALEX)
        RSP = CMD.ExecuteReader
        If RSP.HasRows = True Then

            Do While RSP.Read()
                search_chk = True

                'controllo il doppione
                itm = Me.LstPratiche.FindItemWithText(RSP("pr_id_pratica").ToString)
                ' Skips dossiers the header query already listed, found by the id text in the
                ' first column.
                If Not itm Is Nothing Then GoTo Loop_rif

                Try
                    AddListPrat(RSP("pr_id_pratica"), RSP("pr_codice"), RSP("pr_oggetto"), Get_Cliente_From_Pratica(RSP("pr_id_pratica")))
                    Nrec = Nrec + 1
                    If Nrec > 50 Then Exit Do
                Catch ex As Exception

                Finally

                End Try
Loop_rif:
            Loop
        End If

        RSP.Close()
        RSP = Nothing
        CMD = Nothing

        ' Any row read, even one that failed to add, selects option 2 (existing dossier); with no
        ' rows at all the form falls back to the new-dossier panel.
        If search_chk = True Then
            Me.PnlRicerca.Enabled = True
            Me.RdbtTipoScelta_1.Checked = False
            Me.RdbtTipoScelta_2.Checked = True

            Me.PnlNuovo.Enabled = False
            Me.PnlRicerca.Enabled = True
            Me.TxtSearch.Text = ""
            Me.CmbCerca.SelectedIndex = 0

        Else
            Me.RdbtTipoScelta_1.Checked = True
            Me.RdbtTipoScelta_2.Checked = False
            Me.PnlNuovo.Enabled = True
            Me.CmdMemorizza.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Removes the dots from the key, for example A.B.C becomes ABC, then returns Descrizione from
    ''' the first matching ax_pw_traslazione row, or "0" when no row matches.
    ''' </summary>
    Private Function Estrapola_Campo(ByVal sOrigine As String) As String
        sOrigine = Replace(sOrigine, ".", "")
        Dim StrSQL As String = "SELECT * FROM ax_pw_traslazione WHERE Correlato = ?"
        Estrapola_Campo = "0"
        Dim cmd As New OleDbCommand(StrSQL, CNALEX)
        ' OleDb binds the ? placeholder by position, and a key that is Nothing is sent as an empty
        ' string.
        cmd.Parameters.AddWithValue("@correlato", If(sOrigine, ""))
        Dim rsp As OleDbDataReader = cmd.ExecuteReader
        If rsp.HasRows Then
            rsp.Read()
            Estrapola_Campo = rsp("Descrizione")
        End If
        rsp.Close()
        rsp = Nothing
    End Function

    ''' <summary>
    ''' Option 2 opens the search panel and keeps CmdMemorizza off until a dossier is clicked in
    ''' LstPratiche.
    ''' </summary>
    Private Sub RdbtTipoScelta_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbtTipoScelta_2.Click
        Me.PnlRicerca.Enabled = True
        Me.CmdMemorizza.Enabled = False
        Me.TxtSearch.Text = ""
        Me.CmbCerca.SelectedIndex = 0
        Me.PnlNuovo.Enabled = False
    End Sub

    Private Sub RdbtTipoScelta_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdbtTipoScelta_1.Click
        Me.PnlRicerca.Enabled = False
        Me.CmdMemorizza.Enabled = True
        Me.PnlNuovo.Enabled = True
    End Sub

    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click, TrovaPraticaToolStripMenuItem.Click
        Cerca_Pratica()
    End Sub

    ''' <summary>
    ''' When AddFileOnly is set, the folders of the first selected dossier are loaded into
    ''' lstCartelle.
    ''' </summary>
    Private Sub LstPratiche_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstPratiche.Click
        If Me.LstPratiche.Items.Count > 0 Then
            Me.CmdMemorizza.Enabled = True
            If Me.AddFileOnly = True Then
                Dim idPratica As Long = LstPratiche.SelectedItems.Item(0).Text
                TrovaCartelle(idPratica)
            End If
        Else
            Me.CmdMemorizza.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds a row with five columns, the last one empty; the id in the first column is what the
    ''' duplicate check and the click handler read back.
    ''' </summary>
    Private Sub AddListPrat(ByVal nId As Long, ByVal sCodice As String, ByVal sOggetto As String, ByVal sCliente As String)
        Dim itm As ListViewItem
        itm = New ListViewItem(New String() {nId, sCodice, sOggetto, sCliente, Nothing})

        LstPratiche.Items.Add(itm)
    End Sub
    ''' <summary>
    ''' Returns the name of the first reference of type 'C' for the dossier, or an empty string when
    ''' there is none; this runs as one query per listed row.
    ''' </summary>
    Private Function Get_Cliente_From_Pratica(ByVal pr_id_pratica As Long) As String
        Dim StrSQL As String
        StrSQL = "SELECT ax_nomi.ragione_sociale, .ax_prat_rif.pr_id_pratica FROM ax_nomi INNER JOIN ax_prat_rif ON ax_nomi.id_anagrafe = dbo.ax_prat_rif.id_anagrafe WHERE (ax_prat_rif.rif_tipo = 'C') AND (pr_id_pratica = " & pr_id_pratica & ")"
        Dim rsp As OleDbDataReader
        Dim cmd As New OleDbCommand(StrSQL, CNALEX)
        rsp = cmd.ExecuteReader
        If rsp.HasRows Then
            rsp.Read()
            Get_Cliente_From_Pratica = rsp("ragione_sociale")
        Else
            Get_Cliente_From_Pratica = ""
        End If
        rsp.Close()
        rsp = Nothing
    End Function

    Private Sub TxtSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearch.KeyUp
        If e.KeyCode = Keys.Enter Then
            Cerca_Pratica()
        End If
    End Sub

    Private Sub TrovaCartelle(ByVal idPratica As Long)
        Dim RD As OleDbDataReader
        Dim i As Integer
        ' Lists only folder documents of type 'F' whose name is not empty.
        Dim sSQL As String = "Select dc_nome_doc from ax_prat_docs where pr_id_pratica = " & idPratica & " AND dc_tipo_documento='F' AND ISNULL(dc_nome_doc,'')>'' "

        Me.lstCartelle.Items.Clear()

        Dim CMD As OleDbCommand = New OleDbCommand(sSQL, clsMain.CNALEX)
        RD = CMD.ExecuteReader
        i = 0
        Do While RD.Read()
            Try
                ' Inserting at a running index keeps the reader's order and does not count rows
                ' that failed.
                Me.lstCartelle.Items.Insert(i, RD("dc_nome_doc"))
                i = i + 1

            Catch ex As Exception

            End Try

        Loop

        RD.Close()
        RD = Nothing
        CMD = Nothing
    End Sub

    Private Sub Cerca_Pratica()
        Dim CMD As OleDbCommand
        Dim nRecord As Integer = 0
        Dim RD As OleDbDataReader
        Dim stg As String
        Dim tStr As String

        Dim sSQL As String = "SELECT ax_nomi.ragione_sociale,ax_prat_rif.pr_id_pratica, ax_prat_rif.id_anagrafe, ax_pratiche.pr_codice, ax_pratiche.pr_oggetto FROM ax_nomi INNER JOIN ax_prat_rif ON ax_nomi.id_anagrafe = ax_prat_rif.id_anagrafe INNER JOIN ax_pratiche ON ax_prat_rif.pr_id_pratica = ax_pratiche.pr_id_pratica "

        'Controllo il testo di ricerca
        stg = Trim(TxtSearch.Text)
        If Len(stg) < 1 Then
            MsgBox("Inserire almeno u carattere per la ricerca", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Index 0, 1 or 2 chooses the column to search; any other index leaves tStr unset, so
        ' neither a WHERE clause nor a parameter is added.
        Select Case CmbCerca.SelectedIndex
            Case 0
                'ricerca pre ragione sociale
                tStr = "WHERE ragione_sociale like ?"
            Case 1
                'ricerca per codice pratica
                tStr = "WHERE pr_codice like ?"
            Case 2
                'ricerca per oggetto pratica
                tStr = "WHERE pr_oggetto like ?"
        End Select

        CMD = New OleDbCommand(sSQL & tStr, CNALEX)
        ' Wraps the text for a contains match, so ross becomes %ross%.
        If Len(tStr) > 0 Then CMD.Parameters.AddWithValue("@testo", "%" & stg & "%")
        Me.LstPratiche.Items.Clear()

        RD = CMD.ExecuteReader
        If RD.HasRows = True Then

            Do While RD.Read()

                Try
                    AddListPrat(RD("pr_id_pratica"), RD("pr_codice"), RD("pr_oggetto"), Get_Cliente_From_Pratica(RD("pr_id_pratica")))
                Catch ex As Exception

                End Try

                nRecord = nRecord + 1
                ' The warning appears when the 101st row is counted, and the loop then stops.
                If nRecord > 100 Then
                    MsgBox("Oltre 100 Pratiche trovate, raffinare i parametri di ricerca", MsgBoxStyle.Critical, "SelreliaPro")
                    Exit Do
                End If
            Loop
        Else
            MsgBox("Nessun record trovato", MsgBoxStyle.Exclamation)
            ' With no results there is no dossier to store, so CmdMemorizza is disabled.
            Me.CmdMemorizza.Enabled = False
        End If

        RD.Close()
        RD = Nothing
        CMD = Nothing

    End Sub

    Private Sub CmdMemorizza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMemorizza.Click, ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem.Click
        Memory_Subroutine()
    End Sub

End Class

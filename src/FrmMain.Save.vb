' Saves a legal practice from the form, either by inserting a new ax_pratiche row or by adding
' parties to the practice selected in LstPratiche. Memory_Subroutine drives the work. It generates
' the practice code with Get_Codice_Pratica, links each party in LstParti through AddContact and
' Aggiungi_Parte, and turns each row of LstMemory into a field value or an agenda entry according
' to its ax_pw_parametri_dettagli record. The collected fields go into one UPDATE, and
' Aggiorna_Scadenze then copies the practice's court data onto pending agenda rows. GetMateria,
' GetStato and AddContact reuse a row that matches the text or insert one and read its id with
' SELECT @@Identity. Every command runs on the shared connection clsMain.CNALEX.
Imports System.Data
Imports System.Data.OleDb

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in two modes, set by RdbtTipoScelta_1. In insert mode it creates the practice, links
    ''' the parties and rewrites the subject. In update mode it only links parties not yet tied to
    ''' the selected practice. Both modes then share the parameter pass, and nRigaSelez (0 for
    ''' insert, 1 for update) decides which parameter rows apply.
    ''' </summary>
    Private Sub Memory_Subroutine()
        ''Inserisce/aggiorna pratica calcolando i parametri scelti nella tabella ax_pw_parametri
        Dim cmd As OleDbCommand

        Dim SQLstring As String
        ' Collects the column name in slot 0 and its value as text in slot 1 for the final UPDATE.
        ' Indices run 0 to 100, so at most 101 fields fit, and i counts how many are filled.
        Dim sListaCampo(100, 2) As String
        Dim bValoreTrovato As Boolean
        Dim Extra As String
        Dim i As Integer
        Dim dr As OleDbDataReader
        Dim sCampo As String
        Dim Ag_Data As String
        Dim ncod_materia As Long
        Dim ncod_stato As Long
        Dim ncod_esito As Long
        Dim ColLinea(2) As String
        Dim j As Integer
        Dim item As ListViewItem

        Dim nIdPratica As Long
        Dim nIdAnagrafe As Long
        Dim nRigaSelez As Integer
        Dim cmdInsert As OleDbCommand
        Dim cmdUpdate As OleDbCommand
        Dim cmdUpdateOggetto As OleDbCommand
        Dim tipo_riferimento As String
        Dim contact_id As Long
        Dim nId_respo As Long
        Dim sPratDaInserire As String
        Dim nId_parametro As Long


        ' The first radio button selects insert mode. Any other state is treated as an update of
        ' the practice selected in LstPratiche.
        If RdbtTipoScelta_1.Checked Then
            ''modalità inserimento nuova pratica

            nRigaSelez = 0
            ' A new practice needs at least one party whose third column is "C" (the client). The
            ' check runs before anything is written, so a missing client leaves the database
            ' untouched.
            bValoreTrovato = False
            For Each item In LstParti.Items
                If item.SubItems(2).Text = "C" Then bValoreTrovato = True
            Next

            If bValoreTrovato = False Then
                MsgBox("Assegnare il cliente dalla scheda 'Parti'", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            nIdPratica = 0
            ' Positional "?" markers are bound in the order the parameters are added below, not by
            ' their names. That order must match this column list.
            SQLstring = "INSERT Into ax_pratiche (pr_codice, pr_datainizio, pr_oggetto, pr_id_titolare, pr_id_responsabile, pr_id_sezione, pr_stato_revisione, pr_id_revisore) Values (?,?,?,?,?,?,?,?)"

            ' @@Identity returns the last autonumber produced on this connection. It is run on the
            ' same command right after the INSERT, so it yields the new pr_id_pratica.
            Dim cmdInsertPot As String = "SELECT @@Identity"
            ' The code is generated before the INSERT. sPratDaInserire stays non-"0" in this mode,
            ' and the final message relies on that.
            sPratDaInserire = Get_Codice_Pratica()
            cmdInsert = New OleDbCommand(SQLstring, clsMain.CNALEX)
            Try
                cmdInsert.CommandType = CommandType.Text
                cmdInsert.Parameters.AddWithValue("pr_codice", sPratDaInserire)
                cmdInsert.Parameters.AddWithValue("pr_datainizio", Now)
                cmdInsert.Parameters.AddWithValue("pr_oggetto", "POLISWEB")
                ' Each combo box must have a selected item, otherwise SelectedItem.ToString throws
                ' before the INSERT runs.
                cmdInsert.Parameters.AddWithValue("pr_id_titolare", Search_Respo(CmbTitolare.SelectedItem.ToString()))
                cmdInsert.Parameters.AddWithValue("pr_id_responsabile", Search_Respo(CmbResponsabile.SelectedItem.ToString()))
                If Usa_Sezione Then
                    cmdInsert.Parameters.AddWithValue("pr_id_sezione", Search_Sezione(CmbSezione.SelectedItem.ToString()))
                Else
                    cmdInsert.Parameters.AddWithValue("pr_id_sezione", 0)
                End If
                cmdInsert.Parameters.AddWithValue("pr_stato_revisione", 1)
                ' The reviser is looked up from CmbTitolare, the same as the owner, and the review
                ' state starts at 1.
                cmdInsert.Parameters.AddWithValue("pr_id_revisore", Search_Respo(CmbTitolare.SelectedItem.ToString()))
                cmdInsert.ExecuteNonQuery()

                cmdInsert.CommandText = cmdInsertPot
                ' The scalar result is converted implicitly to Long. It becomes the practice id
                ' used for every party link and update below.
                nIdPratica = cmdInsert.ExecuteScalar
            Finally
                If Not cmdInsert Is Nothing Then cmdInsert.Dispose()
            End Try

            ' Rows with reference type "0" are skipped. All other rows have their contact found or
            ' created and are then linked with their type.
            For Each item In LstParti.Items
                ''leggo le parti dalla Lista ''LstParti''
                tipo_riferimento = item.SubItems(2).Text

                ' "0" means no association, so such a party is neither created in ax_nomi nor
                ' linked.
                If tipo_riferimento = "0" Then
                    Continue For
                End If

                ''devo aggiornare o inserire l'anagrafe se non presente
                contact_id = AddContact(item.SubItems(1).Text)
                ''aggiungo tutti i riferimenti (tranne '0' = 'nessuna associazione')
                If tipo_riferimento = "C" Then
                    ''cliente-> mi serve per generare a priori l'oggetto della pratica 
                    ColLinea(1) = item.SubItems(1).Text
                ElseIf (tipo_riferimento = "N" Or tipo_riferimento = "P") AndAlso ColLinea(2) = "" Then
                    ' Only the first "N" or "P" party is kept. An unset array element compares
                    ' equal to "" in VB, so the first match fills it. A later "C" row overwrites
                    ' ColLinea(1), so the last client listed wins.
                    ColLinea(2) = item.SubItems(1).Text
                End If

                ''mi serve il tipo_riferimento per salvare la parte
                Aggiungi_Parte(contact_id, nIdPratica, tipo_riferimento)
            Next

            ''aggiorno l'oggetto che di default viene messo uguale a POLISWEB
            ''"COMPAGNIA/ISTITUTO - CLIENTE - PARTE AVVERSA"

            SQLstring = "UPDATE ax_pratiche Set pr_oggetto = ? Where pr_id_pratica=" & nIdPratica
            cmdUpdateOggetto = New OleDbCommand(SQLstring, clsMain.CNALEX)
            Try
                ' Mid$ assignment overwrites a fixed 1024-space buffer and cannot lengthen it, so
                ' the subject is capped at 1024 characters before Trim. With client A and no N/P
                ' party the text becomes "A / " and trims to "A /".
                ColLinea(0) = Space(1024)
                Mid$(ColLinea(0), 1) = ColLinea(1) & " / " & ColLinea(2)
                cmdUpdateOggetto.Parameters.AddWithValue("pr_oggetto", Trim$(ColLinea(0)))
                cmdUpdateOggetto.ExecuteNonQuery()
            Finally
                If Not cmdUpdateOggetto Is Nothing Then cmdUpdateOggetto.Dispose()
            End Try

        Else
            ''modalita' aggiornamento
            nRigaSelez = 1
            ' Update mode needs a selected practice. Without one it exits before any write.
            If LstPratiche.SelectedItems.Count < 1 Then
                MsgBox("selezionare una pratica dall'elenco", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ''trovo la pratica su cui fare l'aggiornamento
            sPratDaInserire = "0"
            ' The first column of the selected row holds the practice id, and the text is
            ' converted implicitly to Long. "0" in sPratDaInserire marks update mode for the final
            ' message.
            nIdPratica = LstPratiche.SelectedItems(0).Text
            For Each item In LstParti.Items
                tipo_riferimento = item.SubItems(2).Text
                If tipo_riferimento = "0" Then
                    Continue For
                End If

                ''Verifica se l'associazione è gia' presente
                If Cont_Pra(item.SubItems(1).Text, nIdPratica) Then Continue For

                ''inserisco solo gli utenti nuovi
                contact_id = AddContact(item.SubItems(1).Text)
                ' This is reached only when Cont_Pra found no existing link between this contact
                ' and the practice, so repeated saves do not duplicate ax_prat_rif rows.
                Aggiungi_Parte(contact_id, nIdPratica, tipo_riferimento)
            Next

        End If

        ''----provvisorio 
        nIdAnagrafe = Get_Id_ana_FromIdPrat(nIdPratica)
        ' Both values are read back from the database rather than from the form, so insert and
        ' update mode get the responsible and the first "C" party stored for the practice. Either
        ' is 0 if no row exists.
        nId_respo = Get_Respo_FromIdPrat(nIdPratica)


        ncod_materia = 0
        ncod_esito = 0
        ncod_stato = 0
        ' The three codes and the field counter start at zero. Only i matters for the UPDATE,
        ' because the codes are copied into sListaCampo as they are found.
        i = 0

        ' Each LstMemory row carries the parameter id in its text, a date in subitem 2 and the
        ' value in subitem 3. The id selects the row in ax_pw_parametri_dettagli that decides how
        ' the value is used.
        For Each item In LstMemory.Items
            nId_parametro = item.Text
            SQLstring = "SELECT * FROM ax_pw_parametri_dettagli WHERE Id = " & nId_parametro
            cmd = New OleDbCommand(SQLstring, clsMain.CNALEX)
            ' The reader stays open while the lookups and agenda inserts below run on the same
            ' connection. It is closed at the end of each iteration, or before Continue For.
            dr = cmd.ExecuteReader

            If dr.HasRows Then ''ci deve essere un solo elemento
                dr.Read()
                sCampo = item.SubItems(3).Text
                ' tipo_campo_speciale 1 is ignored, 2 creates a deadline, and 3, 4 and 5 map the
                ' value to a section, subject-matter or status id. Any other value goes through
                ' the generic field mapping read from Assegnazione.
                Select Case dr("tipo_campo_speciale")
                    Case 1
                        ''IGNORARE
                    Case 2 'SCADENZA
                        ' The deadline gets a fixed 09:00:00 time on the date from subitem 2. It
                        ' is inserted only when Scadenza_Exist finds no matching entry for this
                        ' practice, date and text.
                        Ag_Data = item.SubItems(2).Text & " 09:00:00"
                        If Scadenza_Exist(nIdPratica, Ag_Data, sCampo, 0) = False Then
                            Insert_Scadenza(Ag_Data, nId_respo, nIdPratica, nIdAnagrafe, Pu_id_adempimento, sCampo, False)
                        End If
                    ' For sections the id returned by GetSezione is stored in ncod_esito, then
                    ' queued for pr_id_uf_sezione.
                    Case 3 'SEZIONE
                        Select Case dr("Tipo_Utilizzo")
                            Case 0 ' all'utente
                                ncod_esito = GetSezione(sCampo)
                                sListaCampo(i, 0) = "pr_id_uf_sezione"
                                sListaCampo(i, 1) = ncod_esito
                                i = i + 1
                            ' Tipo_Utilizzo 0 applies in both modes, 1 only when inserting
                            ' (nRigaSelez = 0) and 2 only when updating (nRigaSelez = 1). The same
                            ' rule repeats for materia, stato and the generic fields.
                            Case 1 ' utenti iniziali
                                If nRigaSelez = 0 Then
                                    ncod_esito = GetSezione(sCampo)
                                    sListaCampo(i, 0) = "pr_id_uf_sezione"
                                    sListaCampo(i, 1) = ncod_esito
                                    i = i + 1
                                End If
                            Case 2 ' utenti nuovi
                                If nRigaSelez = 1 Then
                                    ncod_esito = GetSezione(sCampo)
                                    sListaCampo(i, 0) = "pr_id_uf_sezione"
                                    sListaCampo(i, 1) = ncod_esito
                                    i = i + 1
                                End If
                        End Select
                    ' GetMateria returns an existing id or inserts the description, so an unknown
                    ' value creates a new ax_materie row before being queued for pr_materia.
                    Case 4 'MATERIA
                        Select Case dr("Tipo_Utilizzo")
                            Case 0 ' all'utente
                                ncod_materia = GetMateria(sCampo)
                                sListaCampo(i, 0) = "pr_materia"
                                sListaCampo(i, 1) = ncod_materia
                                i = i + 1
                            Case 1 ' utenti iniziali
                                If nRigaSelez = 0 Then
                                    ncod_materia = GetMateria(sCampo)
                                    sListaCampo(i, 0) = "pr_materia"
                                    sListaCampo(i, 1) = ncod_materia
                                    i = i + 1
                                End If
                            Case 2 ' utenti nuovi
                                If nRigaSelez = 1 Then
                                    ncod_materia = GetMateria(sCampo)
                                    sListaCampo(i, 0) = "pr_materia"
                                    sListaCampo(i, 1) = ncod_materia
                                    i = i + 1
                                End If
                        End Select
                    ' GetStato returns an existing id or inserts the description, so an unknown
                    ' value creates a new ax_stato row before being queued for
                    ' pr_id_stato_pratica.
                    Case 5 ' STATO
                        Select Case dr("Tipo_Utilizzo")
                            Case 0 ' all'utente
                                ncod_stato = GetStato(sCampo)
                                sListaCampo(i, 0) = "pr_id_stato_pratica"
                                sListaCampo(i, 1) = ncod_stato
                                i = i + 1

                            Case 1 ' utenti iniziali
                                If nRigaSelez = 0 Then
                                    ncod_stato = GetStato(sCampo)
                                    sListaCampo(i, 0) = "pr_id_stato_pratica"
                                    sListaCampo(i, 1) = ncod_stato
                                    i = i + 1
                                End If
                            Case 2 ' utenti nuovi
                                If nRigaSelez = 1 Then
                                    ncod_stato = GetStato(sCampo)
                                    sListaCampo(i, 0) = "pr_id_stato_pratica"
                                    sListaCampo(i, 1) = ncod_stato
                                    i = i + 1
                                End If
                        End Select
                    ' Estrapola_Campo turns the Assegnazione text into a column name. "0" means
                    ' the field is not assigned, and pr_prox_udienza also needs an agenda entry.
                    Case Else
                        ''Estrapola i vari valori che tm ha assegnato ai campi
                        Extra = Estrapola_Campo(dr("Assegnazione").ToString)

                        ' The normal dr.Close at the end of the loop is skipped by Continue For,
                        ' so the reader is closed here first.
                        If Extra = "0" Then
                            'l'utente non vuole l'assegnazione di questo campo generico, la tabella ha un VALORE '0'
                            dr.Close()
                            Continue For
                        Else
                            If Extra = "pr_prox_udienza" Then
                                Select Case dr("Tipo_Utilizzo")
                                    Case 0 ' all'utente
                                        Ag_Data = sCampo
                                        ' A value of 13 characters with no colon, as in
                                        ' "dd/mm/yyyy hh", gains ":00:00" to become a full time.
                                        ' Other values pass unchanged.
                                        If InStr(1, Ag_Data, ":") = 0 And Len(Ag_Data) = 13 Then Ag_Data = Ag_Data & ":00:00"
                                        If Scadenza_Exist(nIdPratica, Ag_Data, " ", 1) = False Then
                                            Insert_Scadenza(Ag_Data, nId_respo, nIdPratica, nIdAnagrafe, Pu_id_udienza, " ", True)
                                        End If
                                        ' The hearing date is queued as text with the same
                                        ' normalised value used for the agenda entry, so the
                                        ' practice field and the agenda agree.
                                        sListaCampo(i, 0) = Extra
                                        sListaCampo(i, 1) = Ag_Data
                                        i = i + 1
                                    Case 1 ' utenti iniziali
                                        If nRigaSelez = 0 Then
                                            Ag_Data = sCampo
                                            If InStr(1, Ag_Data, ":") = 0 And Len(Ag_Data) = 13 Then Ag_Data = Ag_Data & ":00:00"
                                            If Scadenza_Exist(nIdPratica, Ag_Data, " ", 1) = False Then
                                                Insert_Scadenza(Ag_Data, nId_respo, nIdPratica, nIdAnagrafe, Pu_id_udienza, " ", True)
                                            End If
                                            sListaCampo(i, 0) = Extra
                                            sListaCampo(i, 1) = Ag_Data
                                            i = i + 1
                                        End If
                                    Case 2 ' utenti nuovi
                                        If nRigaSelez = 1 Then
                                            Ag_Data = sCampo
                                            If InStr(1, Ag_Data, ":") = 0 And Len(Ag_Data) = 13 Then Ag_Data = Ag_Data & ":00:00"
                                            If Scadenza_Exist(nIdPratica, Ag_Data, " ", 1) = False Then
                                                Insert_Scadenza(Ag_Data, nId_respo, nIdPratica, nIdAnagrafe, Pu_id_udienza, " ", True)
                                            End If
                                            sListaCampo(i, 0) = Extra
                                            sListaCampo(i, 1) = Ag_Data
                                            i = i + 1
                                        End If
                                End Select
                            Else
                                ''campo generico assegna sText se possibile al campo prescelto
                                Select Case dr("Tipo_Utilizzo")
                                    ' A generic field takes the raw text of subitem 3 unchanged.
                                    ' Whether the column accepts it is left to the database.
                                    Case 0 ' all'utente

                                        sListaCampo(i, 0) = Extra
                                        sListaCampo(i, 1) = sCampo
                                        i = i + 1
                                    Case 1 ' utenti iniziali
                                        If nRigaSelez = 0 Then
                                            sListaCampo(i, 0) = Extra
                                            sListaCampo(i, 1) = sCampo
                                            i = i + 1
                                        End If
                                    Case 2 ' utenti nuovi
                                        If nRigaSelez = 1 Then
                                            sListaCampo(i, 0) = Extra
                                            sListaCampo(i, 1) = sCampo
                                            i = i + 1
                                        End If
                                End Select
                            End If
                        End If


                End Select
            End If
            ' Rows whose id has no ax_pw_parametri_dettagli record are skipped, and the reader is
            ' still closed.
            dr.Close()
        Next

        ''aggiornamento pratica
        ' With no field to set there is nothing to update.
        If i > 0 Then
            SQLstring = "UPDATE ax_pratiche Set "
            ' Fields are joined with ", " and the last one has none. With i = 2 the result is
            ' "UPDATE ax_pratiche Set pr_materia = ?, pr_id_stato_pratica = ? ". The same column
            ' can appear twice if two rows map to it.
            For j = 0 To i - 1
                If Not j = i - 1 Then
                    SQLstring = SQLstring & sListaCampo(j, 0) & " = ?, "
                Else
                    SQLstring = SQLstring & sListaCampo(j, 0) & " = ? "
                End If
            Next

            ' The practice id is appended as a number, so the WHERE clause needs no parameter.
            SQLstring = SQLstring & " WHERE pr_id_pratica = " & nIdPratica
            cmdUpdate = New OleDbCommand(SQLstring, clsMain.CNALEX)
            Try
                For j = 0 To i - 1
                    ' Parameters are added in the same order j as the markers were written, which
                    ' is what positional OleDb binding requires. The names are only labels.
                    cmdUpdate.Parameters.AddWithValue(sListaCampo(j, 0), sListaCampo(j, 1))
                Next
                cmdUpdate.ExecuteNonQuery()
            Finally
                If Not cmdUpdate Is Nothing Then cmdUpdate.Dispose()
            End Try
        End If


        ''devo aggiornare l'agenda
        Aggiorna_Scadenze(nIdPratica)

        ' "0" was set only in update mode, so any other value is the newly generated code shown to
        ' the user.
        If sPratDaInserire = "0" Then
            MsgBox("Aggiornamento eseguito con successo!", MsgBoxStyle.Information)
        Else
            MsgBox("Inserimento pratica (" & sPratDaInserire & ") eseguita con successo!", MsgBoxStyle.Information)
        End If

        ''ora posso aggiornare
        End

    End Sub

    ''' <summary>
    ''' Reads the authority, judge, case number and section description of one practice, then writes
    ''' them onto that practice's agenda rows that are not completed and fall after the current
    ''' time. If the practice has no row joined to a section, nothing is updated.
    ''' </summary>
    Private Sub Aggiorna_Scadenze(ByVal IdPratica As Long)
        Dim cmd As OleDbCommand
        Dim SQLstring As String
        Dim dr As OleDbDataReader


        Dim sDesAutorita As String
        Dim sDesGiudice As String
        Dim sDesRifnum As String
        Dim sDesSezione As String

        ' An INNER JOIN drops a practice whose pr_id_uf_sezione has no match in ax_uffici_sezioni.
        ' In that case HasRows is False and the else branch only closes the reader.
        SQLstring = "SELECT ax_pratiche.*, ax_uffici_sezioni.uf_desc_sezione FROM ax_pratiche INNER JOIN ax_uffici_sezioni ON ax_pratiche.pr_id_uf_sezione = ax_uffici_sezioni.uf_id_sezione  WHERE pr_id_pratica = " & IdPratica
        cmd = New OleDbCommand(SQLstring, clsMain.CNALEX)
        dr = cmd.ExecuteReader

        If dr.HasRows Then ''ci deve essere un solo elemento
            dr.Read()

            sDesAutorita = dr("pr_autorita").ToString
            sDesGiudice = dr("pr_giudice").ToString
            sDesRifnum = dr("pr_rifnum").ToString

            sDesSezione = dr("uf_desc_sezione").ToString
            ' The reader is closed before the UPDATE runs on the same connection.
            dr.Close()
            dr = Nothing
            cmd = Nothing


            Dim cmdUpdate As OleDbCommand


            ' Now is turned into text in the current culture, and any dots are replaced with
            ' colons before it is compared as a quoted literal. Only entries with completata = 0
            ' are touched, so past or completed entries keep their old court data.
            SQLstring = "UPDATE ax_agenda SET ag_curia = ?, ag_giudice = ?, ag_ruolo = ?, ag_curia_sezione = ? WHERE (pr_id_pratica = " & IdPratica & " ) AND  (completata = 0) AND (data_ora_scadenza > '" & Replace(Now, ".", ":") & "') "
            cmdUpdate = New OleDbCommand(SQLstring, clsMain.CNALEX)
            Try
                cmdUpdate.Parameters.AddWithValue("ag_curia", sDesAutorita)
                cmdUpdate.Parameters.AddWithValue("ag_giudice", sDesGiudice)
                cmdUpdate.Parameters.AddWithValue("ag_ruolo", sDesRifnum)
                cmdUpdate.Parameters.AddWithValue("ag_curia_sezione", sDesSezione)
                cmdUpdate.ExecuteNonQuery()
            Finally
                If Not cmdUpdate Is Nothing Then cmdUpdate.Dispose()
            End Try

        Else
            dr.Close()
        End If
    End Sub

    ''' <summary>
    ''' LoadResponsabili runs only when the combo already has items, so events raised while the list
    ''' is empty do nothing.
    ''' </summary>
    Private Sub CmbSezione_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSezione.SelectedIndexChanged
        If CmbSezione.Items.Count > 0 Then 'evita chiamate al caricamento da cmbsezione.dowork
            LoadResponsabili(True)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when a contact with exactly this name exists and is already linked to the
    ''' practice. An unknown name returns False, so update mode creates and links it.
    ''' </summary>
    Private Function Cont_Pra(ByVal sRagione_Sociale As String, ByVal nIdPratica As Long) As Boolean
        Dim bFoundOne As Boolean = False
        Dim nId_Anagrafe As Long

        nId_Anagrafe = Contact_Exist(sRagione_Sociale)
        ' The reference type is not checked here, so a contact already linked under any type
        ' counts as present.
        If nId_Anagrafe >= 1 Then ''Non verifico 'C' come prima perchè qua è un update e quindi aggiunge solo nuovi robe (criterio contact id e id_pratica)
            Dim SQLstring As String = "SELECT * FROM ax_prat_rif WHERE pr_id_pratica = " & nIdPratica & " AND id_anagrafe = " & nId_Anagrafe

            Dim cmd As New OleDbCommand(SQLstring, clsMain.CNALEX)

            Dim dr As OleDbDataReader = cmd.ExecuteReader
            If dr.HasRows Then
                bFoundOne = True
            End If
            dr.Close()
            dr = Nothing
            cmd = Nothing
        End If


        Return bFoundOne

    End Function

    ''' <summary>
    ''' Returns the pr_id_responsabile of the practice, or 0 when the practice id is not found.
    ''' </summary>
    Private Function Get_Respo_FromIdPrat(ByVal nId As Long) As Long
        Dim SQLstring As String = "SELECT pr_id_responsabile FROM ax_pratiche WHERE pr_id_pratica = " & nId
        Dim ris As Long = 0
        Dim dr As OleDbDataReader
        Dim cmd = New OleDbCommand(SQLstring, clsMain.CNALEX)

        dr = cmd.ExecuteReader
        If dr.HasRows Then
            dr.Read()
            ris = dr.Item(0)
        End If
        dr.Close()
        dr = Nothing
        cmd = Nothing
        Return ris
    End Function

    ''' <summary>
    ''' Returns the id_anagrafe of the first "C" reference of the practice, or 0 when none exists.
    ''' </summary>
    Private Function Get_Id_ana_FromIdPrat(ByVal nId As Long) As Long
        Dim SQLstring As String = "SELECT id_anagrafe FROM ax_prat_rif WHERE rif_tipo = 'C' AND pr_id_pratica = " & nId
        Dim ris As Long = 0
        Dim dr As OleDbDataReader
        Dim cmd = New OleDbCommand(SQLstring, clsMain.CNALEX)

        dr = cmd.ExecuteReader
        If dr.HasRows Then
            dr.Read()
            ris = dr.Item(0)
        End If
        dr.Close()
        dr = Nothing
        cmd = Nothing

        Return ris
    End Function

    ''' <summary>
    ''' Looks up ax_nomi by exact ragione_sociale and returns the id_anagrafe of the first row read.
    ''' It returns 0 when there is no match, and callers treat 0 as absent.
    ''' </summary>
    Private Function Contact_Exist(ByVal sRagione_Sociale As String) As Long
        ''0 non esiste cliente in anagrafe
        Dim nId_Anagrafe As Long

        Dim SQLstring As String = "SELECT * FROM ax_nomi WHERE ragione_sociale = ?"

        Dim cmd As New OleDbCommand(SQLstring, clsMain.CNALEX)
        ' A Nothing name is sent as an empty string.
        cmd.Parameters.AddWithValue("ragione_sociale", If(sRagione_Sociale, ""))

        Dim dr As OleDbDataReader = cmd.ExecuteReader
        If dr.HasRows Then
            dr.Read()
            nId_Anagrafe = dr("id_anagrafe")
        Else
            nId_Anagrafe = 0
        End If

        dr.Close()
        dr = Nothing
        cmd = Nothing

        Contact_Exist = nId_Anagrafe
    End Function

    ''' <summary>
    ''' Chooses between sequential and annual numbering from flag_numerazione_normale in ax_opzioni.
    ''' Any non-zero value, or an empty options table (-1), picks sequential numbering, and 0 picks
    ''' annual.
    ''' </summary>
    Private Function Get_Codice_Pratica() As String
        Dim sql, codiceA As String
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim codice As Integer
        Dim flag_numerazione As Integer
        Dim n As String

        ''carico le opzioni internet per sapere se cliente vuole codice pratica normale o con anno
        sql = "Select * from ax_opzioni"
        cmd = New OleDbCommand(sql, clsMain.CNALEX)
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            dr.Read()
            flag_numerazione = dr.Item("flag_numerazione_normale")
        Else
            flag_numerazione = -1
        End If

        dr.Close()
        dr = Nothing
        cmd = Nothing

        ' Sequential codes start from the highest pr_id_pratica, not from the highest existing
        ' code, and move forward until a code no practice uses yet.
        If flag_numerazione Then 'numerazione normale
            sql = "select max(pr_id_pratica) from ax_pratiche"
            cmd = New OleDbCommand(sql, clsMain.CNALEX)
            dr = cmd.ExecuteReader
            If dr.HasRows Then
                dr.Read()
                ' The max is NULL while ax_pratiche is empty; Val makes it 0.
                codice = Val(dr.Item(0).ToString)
            Else
                codice = 0
            End If
            dr.Close()
            dr = Nothing
            cmd = Nothing

            ' Each candidate is checked against pr_codice. With max id 41 the first try is
            ' "000042", and if that exists then "000043", and so on.
            Do
                codice = codice + 1
                ' Prefixing six zeros before taking the last six characters pads the number. For
                ' example, 42 becomes "00000042" and then "000042".
                n = "000000" & codice 'n è una stringa
                n = n.Substring(Len(n) - 6, 6) ' n contiene 000000 seguito dal numero che voglio; n.substring prende solo le ultime n cifre a partire dall'ultima. n.substring(pos,lunghezza). Se il numero è piu lungo perende solo le ultime 6 cifre (altrimenti abbiamo un bel problema!!!)

                sql = "select pr_id_pratica from ax_pratiche where pr_codice = '" & n & "'"
                cmd = New OleDbCommand(sql, clsMain.CNALEX)
                dr = cmd.ExecuteReader
                If dr.HasRows = False Then
                    codiceA = n
                    dr.Close()
                    Exit Do
                End If

                dr.Close()
                dr = Nothing
                cmd = Nothing
            Loop

        Else 'numerazione annuale
            codiceA = Prossimo_codice_pratica_Annuale()
        End If
        Return codiceA
    End Function

    ''' <summary>
    ''' Builds the next annual code: an optional section code, the two-digit year and a sequence.
    ''' The highest matching pr_codice is found with a LIKE pattern and one is added to it.
    ''' </summary>
    Private Function Prossimo_codice_pratica_Annuale() As String
        Dim sql As String
        ' Mid from position 3 keeps the last two digits of the four-digit year.
        Dim anno1 As String = Mid(Year(Now).ToString, 3)
        Dim nCodiceSezione As Long
        ' The office is read only when sections are in use; without them CmbSezione is empty.
        If Usa_Sezione Then nCodiceSezione = Search_Sezione(CmbSezione.SelectedItem.ToString())
        ' The pattern matches codes that begin with the prefix and at least four digits. With
        ' sections the search is also limited to practices of the same pr_id_sezione.
        sql = "select max(pr_codice) from ax_pratiche WHERE pr_codice LIKE '"
        If Usa_Sezione Then
            sql = sql & nCodiceSezione & anno1 & "[0-9][0-9][0-9][0-9]%' AND pr_id_sezione=" & nCodiceSezione
        Else
            sql = sql & anno1 & "[0-9][0-9][0-9][0-9]%'"
        End If

        Dim codice_annuale As Long = 0
        Dim valC_annuale As String = ""

        Dim cmd As New OleDbCommand(sql, clsMain.CNALEX)
        Dim dr As OleDbDataReader = cmd.ExecuteReader

        ' A MAX over no rows still returns one NULL row. Its text is empty, so Val gives 0 and the
        ' first-code branch below is taken.
        If dr.HasRows Then
            dr.Read()
            valC_annuale = dr.Item(0).ToString
            codice_annuale = Val(Trim(valC_annuale))
        End If
        dr.Close()
        dr = Nothing
        cmd = Nothing

        If Usa_Sezione Then
            If codice_annuale = 0 Then
                ' Str of a positive number has a leading space, so Str(100001) is " 100001" and
                ' Mid from 3 gives "00001". Section 3 therefore starts at "3" followed by the year
                ' and "00001".
                valC_annuale = nCodiceSezione & anno1 & Mid(Str(100000 + codice_annuale + 1), 3)
            Else
                ' With sections the next code is the previous numeric value plus one, without
                ' padding.
                valC_annuale = "" & (codice_annuale + 1)
            End If
        Else
            If codice_annuale = 0 Then
                ' The first code of the year is the two-digit year followed by "00001", seven
                ' characters in all.
                valC_annuale = anno1 & "00001"
            Else
                codice_annuale = codice_annuale + 1
                ' The seven-digit format restores a leading zero that Val dropped. For example,
                ' max "0500012" gives Val 500012, and adding one and formatting yields "0500013".
                valC_annuale = codice_annuale.ToString("000000#")
                valC_annuale = valC_annuale.Substring(Len(valC_annuale) - 7, 7) ' n contiene 000000 seguito dal numero che voglio; n.substring prende solo le ultime n cifre a partire dall'ultima. n.substring(pos,lunghezza). Se il numero è piu lungo perende solo le ultime 7 cifre
            End If
        End If
        Prossimo_codice_pratica_Annuale = valC_annuale
    End Function

    ''' <summary>
    ''' Inserts one ax_prat_rif link between a practice, a contact and its reference type. It does
    ''' not check for an existing link, which the callers do beforehand.
    ''' </summary>
    Private Sub Aggiungi_Parte(ByVal nAna As Long, ByVal nPrat As Long, ByVal sTipo As String)
        Dim SQLstring As String

        SQLstring = "INSERT Into ax_prat_rif (pr_id_pratica, id_anagrafe, rif_tipo) Values (?,?,?)"
        Using cmd = New OleDbCommand(SQLstring, clsMain.CNALEX)
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("pr_id_pratica", nPrat)
            cmd.Parameters.AddWithValue("id_anagrafe", nAna)
            cmd.Parameters.AddWithValue("rif_tipo", sTipo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the id of the contact with this exact name, inserting it into ax_nomi first if
    ''' needed. New contacts are stored with soggetto_iva True and a fixed presentato_da text.
    ''' </summary>
    Private Function AddContact(ByVal sRagione_Sociale As String) As Long
        ''inserisce un cliente in anagrafe e ritorna l'id_anagrafe
        Dim SQLstring As String
        Dim contact_id As Long


        contact_id = Contact_Exist(sRagione_Sociale)
        If contact_id > 0 Then
            AddContact = contact_id
            Exit Function
        End If

        SQLstring = "INSERT Into ax_nomi (ragione_sociale, soggetto_iva, presentato_da) Values (?,?,?)"
        Dim cmdInsertPot As String = "SELECT @@Identity" ''cerca il max dell'autonumber

        Using cmd = New OleDbCommand(SQLstring, clsMain.CNALEX)
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("ragione_sociale", sRagione_Sociale)
            cmd.Parameters.AddWithValue("soggetto_iva", True)
            cmd.Parameters.AddWithValue("presentato_da", "Polis Web")
            cmd.ExecuteNonQuery()
            cmd.CommandText = cmdInsertPot
            ' The same command and connection run the INSERT and then @@Identity, so the id
            ' returned is the one the INSERT just generated.
            contact_id = cmd.ExecuteScalar
        End Using

        AddContact = contact_id
    End Function

    ''' <summary>
    ''' Returns the id_materia for the description, inserting a new ax_materie row when no exact
    ''' match exists. Both paths return the id used for pr_materia.
    ''' </summary>
    Private Function GetMateria(ByVal sDescrizione As String) As Long
        'aggiorna la tabella ax_materie partendo dalla stringa sDescrizione e ritorna l'id_materia
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim sql As String
        Dim nId As Long
        GetMateria = 0

        ' The description passes through Set2MaximumLen with 50 before both the lookup and the
        ' insert, so the same text is matched and stored.
        sDescrizione = Set2MaximumLen(sDescrizione, 50)

        sql = "SELECT id_materia FROM ax_materie WHERE materia = ?"
        cmd = New OleDbCommand(sql, clsMain.CNALEX)
        cmd.Parameters.AddWithValue("materia", If(sDescrizione, ""))
        dr = cmd.ExecuteReader
        ' When several rows share the description, the first one read is used.
        If dr.HasRows Then
            dr.Read()
            nId = dr.Item("id_materia")
            dr.Close()
        Else 'non esiste, inserisco
            dr.Close()
            dr = Nothing
            cmd = Nothing


            ' After the reader is closed the insert uses a new command, and @@Identity on it
            ' returns the new id_materia.
            sql = "INSERT Into ax_materie (materia) Values (?)" 'potrei fare direttamente cmd = new OleDbCommand(sql... ma per pulizia codice lo faccio in due passi
            Dim cmdInsertPot As String = "SELECT @@Identity" ''cerca il max dell'autonumber
            Using cmdInsert = New OleDbCommand(sql, clsMain.CNALEX)
                cmdInsert.CommandType = CommandType.Text
                cmdInsert.Parameters.AddWithValue("materia", sDescrizione)
                cmdInsert.ExecuteNonQuery()
                cmdInsert.CommandText = cmdInsertPot
                nId = cmdInsert.ExecuteScalar
            End Using
        End If

        GetMateria = nId


    End Function

    ''' <summary>
    ''' Returns the id_stato for the description, inserting it when missing. The new row gets
    ''' st_aggiorna_pratica True, and the same 50-length treatment as GetMateria is applied before
    ''' matching and storing.
    ''' </summary>
    Private Function GetStato(ByVal sDescrizione As String) As Long
        'aggiorna la tabella ax_stato partendo dalla stringa sDescrizione e ritorna l'id_stato

        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader

        Dim sql As String
        Dim nId As Long
        GetStato = 0

        sDescrizione = Set2MaximumLen(sDescrizione, 50)

        sql = "SELECT id_stato FROM ax_stato WHERE Descrizione_Stato = ?"
        cmd = New OleDbCommand(sql, clsMain.CNALEX)
        cmd.Parameters.AddWithValue("Descrizione_Stato", If(sDescrizione, ""))
        dr = cmd.ExecuteReader
        If dr.HasRows Then
            dr.Read()
            nId = dr.Item("id_stato")
            dr.Close()
        Else 'non esiste, inserisco
            dr.Close()
            dr = Nothing
            cmd = Nothing


            ' Only a newly created status gets st_aggiorna_pratica True. An existing row is
            ' returned as it is.
            sql = "INSERT Into ax_stato (Descrizione_stato, st_aggiorna_pratica) Values (?,?)"
            Dim cmdInsertPot As String = "SELECT @@Identity"
            Using cmdInsert = New OleDbCommand(sql, clsMain.CNALEX)
                cmdInsert.CommandType = CommandType.Text
                cmdInsert.Parameters.AddWithValue("Descrizione_stato", sDescrizione)
                cmdInsert.Parameters.AddWithValue("st_aggiorna_pratica", True)
                cmdInsert.ExecuteNonQuery()
                cmdInsert.CommandText = cmdInsertPot
                nId = cmdInsert.ExecuteScalar
            End Using
        End If


        GetStato = nId

    End Function

End Class

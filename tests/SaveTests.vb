''' <summary>
''' Job 8: saving a new case or an update to the practice database, with its case codes.
''' </summary>
Public Class SaveTests
    ''' <summary>
    ''' A fresh Home folder is used per test, and the child reads it as its local application data.
    ''' </summary>
    Private ReadOnly oHome As New Home()

    ''' <summary>
    ''' Every test starts from an empty schema, the zone headings with 7 notice days, and the
    ''' example export whose deadline and hearing lie 30 and 40 days ahead.
    ''' </summary>
    Public Sub New()
        Db.Reset()
        Sample.Configure()
        oHome.WriteExport(Sample.Export())
    End Sub

    ''' <summary>
    ''' Attore and Convenuto are each selected in LstParti, given a role in cmbParti and confirmed.
    ''' The row assertions later expect rif_tipo C for the plaintiff and N for the bank.
    ''' </summary>
    Private Shared Sub AssignParties()
        Ui.ClickItem(Ui.Main.LstParti, "Attore")
        Ui.Main.cmbParti.Text = "C - Cliente"
        Ui.Click(Ui.Main.CmdUpdateParti)
        Ui.ClickItem(Ui.Main.LstParti, "Convenuto")
        Ui.Main.cmbParti.Text = "N - Controparte"
        Ui.Click(Ui.Main.CmdUpdateParti)
    End Sub

    ''' <summary>
    ''' Saving is a second step, so the success box opened by CmdMemorizza is answered and printed.
    ''' </summary>
    Public Shared Sub SaveNew_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   ' The new-case choice is expected when no case in ax_pratiche carries the
                   ' export's 1234/2026 reference.
                   Assert.True(Ui.Main.RdbtTipoScelta_1.Checked)
                   AssignParties()
               End Sub,
               Sub() Ui.Click(Ui.Main.CmdMemorizza))
    End Sub

    <Fact>
    Public Sub NewCaseSavedWithPartiesFieldsAndAgendaThenUpdatedFromTheSameExport()
        Sample.MapAll()
        ' The Scadenza rule is deleted and then added again through the settings tab by the next
        ' child, so the deadline row in the agenda below depends on that tab's save.
        Db.Execute("DELETE FROM ax_pw_parametri_dettagli WHERE assegnazione = 'Scadenza'")
        oHome.Run(AddressOf AddScadenzaMapping_Child)
        Assert.Contains("MSG alrilor: Inserimento pratica (000001) eseguita con successo!", oHome.Run(AddressOf SaveNew_Child))
        ' pr_oggetto has two spaces because each party name ends in a space, as the party rows
        ' show. The hearing is stored at 10:00, and the last four columns are all 1.
        Assert.Equal("000001|ROSSI MARIO  / BANCA D'ESEMPIO SPA|1234/2026|Dott. Mario Bianchi|" & Sample.Hearing & " 10:00:00|Seconda Civile|Contratti bancari|In corso|1|1|1|1",
                     Db.Rows("SELECT pr_codice, pr_oggetto, pr_rifnum, pr_giudice, to_char(pr_prox_udienza, 'DD/MM/YYYY HH24:MI:SS'), uf_desc_sezione, materia, descrizione_stato, pr_id_titolare, pr_id_responsabile, pr_id_revisore, pr_stato_revisione " &
                             "FROM ax_pratiche JOIN ax_uffici_sezioni ON pr_id_uf_sezione = uf_id_sezione JOIN ax_materie ON pr_materia = id_materia JOIN ax_stato ON pr_id_stato_pratica = id_stato"))
        Assert.Equal("ROSSI MARIO |C;BANCA D'ESEMPIO SPA |N", Db.Rows("SELECT ragione_sociale, rif_tipo FROM ax_prat_rif JOIN ax_nomi USING (id_anagrafe) WHERE pr_id_pratica = 1 ORDER BY id_anagrafe"))
        ' Each notice is 7 days before its entry, from pw_gg_preavviso. For example, a deadline 30
        ' days ahead gets its notice 23 days ahead. Two hearing rows are expected: the 09:00 one
        ' is an activity with proc 2, and the 10:00 one has udienza True and a blank description.
        Dim sAgenda As String = String.Join(";",
                                            Sample.Deadline & " 09:00|" & CDate(Sample.Deadline).AddDays(-7).ToString("dd\/MM\/yyyy") & " 09:00|Deposito atto di citazione (notifica?)|2|False|False|1|1|Seconda Civile|Dott. Mario Bianchi|1234/2026",
                                            Sample.Hearing & " 09:00|" & CDate(Sample.Hearing).AddDays(-7).ToString("dd\/MM\/yyyy") & " 09:00|Udienza di comparizione|2|False|False|1|1|Seconda Civile|Dott. Mario Bianchi|1234/2026",
                                            Sample.Hearing & " 10:00|" & CDate(Sample.Hearing).AddDays(-7).ToString("dd\/MM\/yyyy") & " 10:00| |1|True|False|1|1|Seconda Civile|Dott. Mario Bianchi|1234/2026")
        Dim sAgendaQuery As String = "SELECT to_char(data_ora_scadenza, 'DD/MM/YYYY HH24:MI'), to_char(data_ora_preavviso, 'DD/MM/YYYY HH24:MI'), descrizione_attivita, pu_id_proc, udienza, completata, id_anagrafe, re_id_responsabile, ag_curia_sezione, ag_giudice, ag_ruolo " &
                                     "FROM ax_agenda WHERE provenienza = 'POLISWEB' AND pr_id_pratica = 1 ORDER BY data_ora_scadenza"
        Assert.Equal(sAgenda, Db.Rows(sAgendaQuery))
        ' Updating the case from the same export adds neither its deadlines nor its hearing again.
        Assert.Contains("MSG alrilor: Aggiornamento eseguito con successo!", oHome.Run(AddressOf Update_Child))
        ' A second save from the same export must leave exactly the same three agenda rows.
        Assert.Equal(sAgenda, Db.Rows(sAgendaQuery))
    End Sub

    Public Shared Sub AddScadenzaMapping_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   ' The zone C label and assignment are typed into the combos, and CmdNuovo_C
                   ' stores the rule.
                   Ui.Main.CmbEtichetta_C.Text = "Scadenza/Termine"
                   Ui.Main.CmbAssegnazione_C.Text = "Scadenza"
                   Ui.Click(Ui.Main.CmdNuovo_C)
               End Sub)
    End Sub

    <Fact>
    Public Sub UpdateAddsNewPartiesAndTheFieldsOfItsUsage()
        Sample.Map(1, "Numero di Ruolo", ".Numero di Ruolo", 0, bSearch:=True)
        ' Giudice uses usage 1 and Materia uses usage 2. The assertions below expect only Materia
        ' to be written on update.
        Sample.Map(1, "Giudice", ".Giudice", 0, nUsage:=1)
        Sample.Map(1, "Materia", "Materia", 4, nUsage:=2)
        Sample.Map(2, "Attore", "Parte", 1)
        Sample.Map(2, "Convenuto", "Parte", 1)
        Sample.Map(3, "Scadenza/Termine", "Scadenza", 2)
        ' The existing case 000007 already has a judge, section 1, the client Rossi Mario and two
        ' agenda rows. One is a POLISWEB deadline with a longer description; the other is a
        ' completed STUDIO entry.
        Db.Execute("INSERT INTO ax_uffici_sezioni (uf_desc_sezione) VALUES ('Prima Civile');" &
                   "INSERT INTO ax_pratiche (pr_codice, pr_oggetto, pr_rifnum, pr_giudice, pr_id_uf_sezione, pr_id_responsabile) VALUES ('000007', 'ROSSI / BANCA', '1234/2026', 'Dott. Primo', 1, 1);" &
                   "INSERT INTO ax_nomi (ragione_sociale) VALUES ('Rossi Mario'); INSERT INTO ax_prat_rif VALUES (1, 1, 'C');" &
                   "INSERT INTO ax_agenda (pr_id_pratica, data_ora_scadenza, completata, udienza, provenienza, descrizione_attivita) VALUES " &
                   "(1, '" & Sample.Deadline & " 09:00:00', false, false, 'POLISWEB', 'Deposito atto di citazione (notifica?) e altro'), (1, '" & Sample.Deadline & " 12:00:00', true, false, 'STUDIO', 'Fatto')")
        Assert.Contains("MSG alrilor: Aggiornamento eseguito con successo!", oHome.Run(AddressOf Update_Child))
        ' Only two name rows remain: the existing Rossi Mario stays the client, and the bank is
        ' added as N.
        Assert.Equal("Rossi Mario|C;BANCA D'ESEMPIO SPA |N", Db.Rows("SELECT ragione_sociale, rif_tipo FROM ax_prat_rif JOIN ax_nomi USING (id_anagrafe) ORDER BY id_anagrafe"))
        Assert.Equal("000007|Dott. Primo|Contratti bancari", Db.Rows("SELECT pr_codice, pr_giudice, materia FROM ax_pratiche JOIN ax_materie ON pr_materia = id_materia"))
        ' The existing POLISWEB deadline is not added again even though its text differs, and it
        ' gains the ruolo. The STUDIO row is untouched, and only the hearing is new.
        Assert.Equal("Deposito atto di citazione (notifica?) e altro|1234/2026;Fatto|;Udienza di comparizione|1234/2026", Db.Rows("SELECT descrizione_attivita, ag_ruolo FROM ax_agenda ORDER BY data_ora_scadenza"))
    End Sub

    Public Shared Sub Update_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   ' The update choice is expected here because a case with the export's reference
                   ' exists. Case "1" must still be clicked before saving.
                   Assert.True(Ui.Main.RdbtTipoScelta_2.Checked)
                   AssignParties()
                   Ui.ClickItem(Ui.Main.LstPratiche, "1")
               End Sub,
               Sub() Ui.Click(Ui.Main.CmdMemorizza))
    End Sub

    <Fact>
    Public Sub NewCaseSavedWithBlankNoticeDaysAndNoCaseFieldMapped()
        Sample.Map(2, "Attore", "Parte", 1)
        Sample.Map(2, "Convenuto", "Parte", 1)
        Sample.Map(3, "Scadenza/Termine", "Scadenza", 2)
        Dim sOut As String = oHome.Run(AddressOf SaveWithoutNoticeDays_Child)
        Assert.Contains("MSG Salvataggio Impostazioni: Impostazioni salvate" & vbLf & "MSG alrilor: Inserimento pratica (000001) eseguita con successo!", sOut)
        ' A blank notice-days box is saved as 0.
        Assert.Equal("0", Db.Rows("SELECT pw_gg_preavviso FROM ax_pw_parametri"))
        ' The subject is still built from the parties with no zone A rule. Both agenda rows have
        ' their notice equal to their deadline, since 0 notice days are applied.
        Assert.Equal("ROSSI MARIO  / BANCA D'ESEMPIO SPA|2", Db.Rows("SELECT pr_oggetto, (SELECT count(*) FROM ax_agenda WHERE data_ora_preavviso = data_ora_scadenza) FROM ax_pratiche"))
    End Sub

    Public Shared Sub SaveWithoutNoticeDays_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub() Ui.Main.txtGiorniPreAvviso.Text = "",
               Sub() Ui.Click(Ui.Main.CmdSalvaImp),
               Sub() AssignParties(),
               Sub() Ui.Click(Ui.Main.CmdMemorizza))
    End Sub

    <Fact>
    Public Sub SaveRefusedWithoutClientOrSelectedCase()
        Sample.MapAll()
        Dim sOut As String = oHome.Run(AddressOf Refused_Child)
        ' The first save is refused because no client is assigned. The menu confirmation in update
        ' mode is refused because no case is selected, so nothing is inserted.
        Assert.Contains("MSG alrilor: Assegnare il cliente dalla scheda 'Parti'" & vbLf & "MSG alrilor: selezionare una pratica dall'elenco", sOut)
        Assert.Equal("0", Db.Rows("SELECT count(*) FROM ax_pratiche"))
    End Sub

    Public Shared Sub Refused_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub() Ui.Click(Ui.Main.CmdMemorizza),
               Sub() Ui.Click(Ui.Main.RdbtTipoScelta_2),
               Sub() Ui.Main.ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem.PerformClick())
    End Sub

    <Fact>
    Public Sub YearlyCodesWithoutOffices()
        Sample.MapAll()
        ' With yearly numbering, codes are the two-digit year followed by a five-digit counter
        ' starting at 00001.
        Db.Execute("UPDATE ax_opzioni SET flag_numerazione_normale = false")
        Dim sYear As String = Today.ToString("yy")
        Assert.Contains("Inserimento pratica (" & sYear & "00001)", oHome.Run(AddressOf SaveNew_Child))
        Assert.Contains("Inserimento pratica (" & sYear & "00002)", oHome.Run(AddressOf SaveAnotherNew_Child))
    End Sub

    ''' <summary>
    ''' The new-case choice is clicked explicitly because the first run has already stored a case
    ''' with the same reference.
    ''' </summary>
    Public Shared Sub SaveAnotherNew_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub() Ui.Click(Ui.Main.RdbtTipoScelta_1),
               Sub() AssignParties(),
               Sub() Ui.Click(Ui.Main.CmdMemorizza))
    End Sub

    <Fact>
    Public Sub YearlyCodeOfAnOfficeAndSequentialCodeAfterATakenOne()
        Sample.MapAll()
        ' Both offices are assigned to user 1, so CmbSezione offers them and index 1 picks the
        ' second.
        Db.Execute("UPDATE ax_opzioni SET flag_numerazione_normale = false; INSERT INTO ax_sezioni (sz_descrizione) VALUES ('Civile'), ('Penale');" &
                   "INSERT INTO ax_respo_sezioni (rs_id_sezione, rs_id_utente) VALUES (1, 1), (2, 1)")
        ' The office's id leads the code: office 2 gives "2", then the year, then 00001.
        Assert.Contains("Inserimento pratica (2" & Today.ToString("yy") & "00001)", oHome.Run(AddressOf SaveInOffice_Child))
        Assert.Equal("2|1", Db.Rows("SELECT pr_id_sezione, pr_id_pratica FROM ax_pratiche WHERE pr_codice LIKE '2%'"))
        ' Back on normal numbering, the existing case is renamed 000002, so the next code expected
        ' is 000003, not 000001.
        Db.Execute("UPDATE ax_opzioni SET flag_numerazione_normale = true; DELETE FROM ax_sezioni; UPDATE ax_pratiche SET pr_codice = '000002'")
        Assert.Contains("Inserimento pratica (000003)", oHome.Run(AddressOf SaveAnotherNew_Child))
    End Sub

    Public Shared Sub SaveInOffice_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub() Ui.Main.CmbSezione.SelectedIndex = 1,
               Sub() AssignParties(),
               Sub() Ui.Click(Ui.Main.CmdMemorizza))
    End Sub
End Class

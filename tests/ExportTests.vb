''' <summary>
''' Jobs 5, 6, 7 and 9: the export read at the start, the case search, the parties and the offices.
''' </summary>
Public Class ExportTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so these two calls run again before every test
    ''' and no test sees rows left by another.
    ''' </summary>
    Public Sub New()
        Db.Reset()
        Sample.Configure()
    End Sub

    ''' <summary>
    ''' Links the newest case to the newest name with a 'C' reference, the only type
    ''' Get_Cliente_From_Pratica reads as the client. Values go straight into quoted literals, so a
    ''' caller must double any single quote itself.
    ''' </summary>
    Private Shared Sub AddCase(ByVal sCode As String, ByVal sSubject As String, ByVal sRole As String, ByVal sClient As String)
        Db.Execute(String.Format("INSERT INTO ax_pratiche (pr_codice, pr_oggetto, pr_rifnum) VALUES ('{0}', '{1}', '{2}'); INSERT INTO ax_nomi (ragione_sociale) VALUES ('{3}');" &
                                 "INSERT INTO ax_prat_rif (pr_id_pratica, id_anagrafe, rif_tipo) SELECT max(pr_id_pratica), (SELECT max(id_anagrafe) FROM ax_nomi), 'C' FROM ax_pratiche", sCode, sSubject, sRole, sClient))
    End Sub

    <Fact>
    Public Sub ExportSplitRecognisedAndMatchedToItsCase()
        Sample.MapAll()
        AddCase("000007", "ROSSI MARIO / BANCA", "1234/2026", "ROSSI MARIO")
        AddCase("000008", "VERDI / NERI", "99/2025", "VERDI LUCA")
        Dim oHome As New Home()
        ' A zone A line without a colon is no field.
        Dim sExport As List(Of String) = Sample.Export().ToList()
        sExport.Insert(2, "Fascicolo telematico")
        oHome.WriteExport(sExport.ToArray())
        oHome.Run(AddressOf ExportRead_Child)
    End Sub

    Public Shared Sub ExportRead_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   Assert.StartsWith("Tribunale di Milano - Consultazione del fascicolo" & vbCrLf & "Ruolo Generale n. 1234/2026" & vbCrLf, Ui.Main.txtFilePW.Text)
                   Assert.Equal("Numero di Ruolo: 1234/2026" & vbCrLf & "Fascicolo telematico" & vbCrLf & "Giudice: Dott. Mario Bianchi" & vbCrLf & "Sezione: Seconda Civile" & vbCrLf & "Materia: Contratti bancari" & vbCrLf & "Stato: In corso" & vbCrLf & "Prossima Udienza: " & Sample.Hearing & " 10:30" & vbCrLf, Ui.Main.sTestoA)
                   Assert.Equal("Attore|Convenuto", String.Join("|", Ui.Main.CmbEtichetta_B.Items.Cast(Of String)))
                   Assert.Equal("Scadenza/Termine", String.Join("|", Ui.Main.CmbEtichetta_C.Items.Cast(Of String)))
                   Assert.Equal("Numero di Ruolo|Giudice|Sezione|Materia|Stato|Prossima Udienza|Attore|Convenuto|Scadenza/Termine|Scadenza/Termine", Ui.Column(Ui.Main.LstMemory, 1))
                   Assert.Equal("||||||||" & Sample.Deadline & "|" & Sample.Hearing, Ui.Column(Ui.Main.LstMemory, 2))
                   ' The hearing is cut to the hour here. If Sample.Hearing is a dd/mm/yyyy date,
                   ' the value has two slashes and 13 characters, so Search_Pratiche appends
                   ' ":00:00" before comparing it.
                   Assert.Equal("1234/2026|Dott. Mario Bianchi|Seconda Civile|Contratti bancari|In corso|" & Sample.Hearing & " 10|ROSSI MARIO |BANCA D'ESEMPIO SPA |Deposito atto di citazione (notifica?)|Udienza di comparizione", Ui.Column(Ui.Main.LstMemory, 3))
                   Assert.Equal("1|1|1|1|1|1|2|2|3|3", Ui.Column(Ui.Main.LstMemory, 4))
                   Assert.Equal("Attore|Convenuto", Ui.Column(Ui.Main.LstParti, 0))
                   Assert.Equal("ROSSI MARIO |BANCA D'ESEMPIO SPA ", Ui.Column(Ui.Main.LstParti, 1))
                   ' AddListPrat puts the id in column 0, so column 1 holds the case code and
                   ' column 3 the client that Get_Cliente_From_Pratica found.
                   Assert.Equal("000007", Ui.Column(Ui.Main.LstPratiche, 1))
                   Assert.Equal("ROSSI MARIO", Ui.Column(Ui.Main.LstPratiche, 3))
                   ' Search_Pratiche checks this option only when at least one row came back from
                   ' one of its two queries.
                   Assert.True(Ui.Main.RdbtTipoScelta_2.Checked)
               End Sub)
    End Sub

    <Fact>
    Public Sub WithoutSearchFieldsCasesAreFoundByRoleNumberOrClientInTheText()
        Sample.Map(2, "Attore", "Parte", 1)
        ' Without a search field, Search_Pratiche falls back to looking for values inside the
        ' export text. 000001 is found because its reference number 1234/2026 appears in it.
        AddCase("000001", "ALTRO / ALTRO", "1234/2026", "ALTRO CLIENTE")
        ' The doubled quote stores one quote. The name is in lower case, yet the expected list
        ' below includes 000002, so the name match ignores case. Its empty reference number keeps
        ' it out of the header fallback.
        AddCase("000002", "BANCA / X", "", "banca d''esempio spa")
        AddCase("000003", "VERDI / NERI", "99/2025", "VERDI LUCA")
        ' A case with no code nor subject is left out of the list.
        Db.Execute("INSERT INTO ax_pratiche (pr_rifnum) VALUES ('1234/2026')")
        Dim oHome As New Home()
        oHome.WriteExport(Sample.Export())
        oHome.Run(AddressOf FoundInText_Child)
    End Sub

    Public Shared Sub FoundInText_Child()
        ' The header query's rows come first. The name query then adds only cases whose id is not
        ' already listed, which gives this order.
        Ui.Run(AddressOf Startup.Main, Sub() Assert.Equal("000001|000002", Ui.Column(Ui.Main.LstPratiche, 1)))
    End Sub

    <Fact>
    Public Sub CasesFoundByClientCodeOrSubject()
        AddCase("000001", "ROSSI MARIO / BANCA", "1/2026", "ROSSI MARIO")
        AddCase("000002", "VERDI LUCA / NERI", "2/2026", "VERDI LUCA")
        ' Adds 101 cases, M1 to M101, all with subject MOLTI, and links each one as client to
        ' anagrafe 3, the third name added in this test.
        Db.Execute("INSERT INTO ax_pratiche (pr_codice, pr_oggetto) SELECT 'M' || n, 'MOLTI' FROM generate_series(1, 101) n;" &
                   "INSERT INTO ax_nomi (ragione_sociale) VALUES ('CLIENTE MOLTI'); INSERT INTO ax_prat_rif (pr_id_pratica, id_anagrafe, rif_tipo) SELECT pr_id_pratica, 3, 'C' FROM ax_pratiche WHERE pr_oggetto = 'MOLTI'")
        Dim sOut As String = New Home().Run(AddressOf Search_Child)
        ' The messages come in the order of the clicks: blank text, no match, then more than 100
        ' rows.
        Assert.Contains("MSG alrilor: Inserire almeno u carattere per la ricerca" & vbLf & "MSG alrilor: Nessun record trovato" & vbLf & "MSG SelreliaPro: Oltre 100 Pratiche trovate, raffinare i parametri di ricerca", sOut)
    End Sub

    Public Shared Sub Search_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   Ui.Main.CmbCerca.SelectedIndex = 0
                   ' Index 0 matches the client name with a contains pattern, so "mario" finds
                   ' ROSSI MARIO.
                   Ui.Main.TxtSearch.Text = "mario"
                   Ui.Click(Ui.Main.CmdSearch)
                   Assert.Equal("000001|ROSSI MARIO / BANCA|ROSSI MARIO", String.Join("|", Enumerable.Range(1, 3).Select(Function(c) Ui.Column(Ui.Main.LstPratiche, c))))
                   Ui.Main.CmbCerca.SelectedIndex = 1
                   Ui.Main.TxtSearch.Text = "0002"
                   ' Raising KeyUp with Enter goes through TxtSearch_KeyUp, which runs the same
                   ' search as the button.
                   GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Ui.Main.TxtSearch, {New KeyEventArgs(Keys.Enter)})
                   Assert.Equal("000002", Ui.Column(Ui.Main.LstPratiche, 1))
                   Ui.Main.CmbCerca.SelectedIndex = 2
                   ' Index 2 matches the subject, so only ROSSI MARIO / BANCA contains "rossi".
                   Ui.Main.TxtSearch.Text = "rossi"
                   Ui.Main.TrovaPraticaToolStripMenuItem.PerformClick()
                   Assert.Equal("000001", Ui.Column(Ui.Main.LstPratiche, 1))
                   ' Cerca_Pratica trims the text, so these two spaces count as empty and show the
                   ' message.
                   Ui.Main.TxtSearch.Text = "  "
               End Sub,
               Sub() Ui.Click(Ui.Main.CmdSearch),
               Sub() Ui.Main.TxtSearch.Text = "nessuno",
               Sub() Ui.Click(Ui.Main.CmdSearch),
               Sub() Ui.Main.TxtSearch.Text = "molti",
               Sub() Ui.Click(Ui.Main.CmdSearch),
               Sub() Assert.Equal(101, Ui.Main.LstPratiche.Items.Count))
    End Sub

    <Fact>
    Public Sub PartiesAssignedWithOneClientOnly()
        Sample.MapAll()
        Dim oHome As New Home()
        oHome.WriteExport(Sample.Export())
        Assert.Contains("MSG alrilor: Attenzione assegnazione del cliente già eseguita, rettificare la posizione", oHome.Run(AddressOf Parties_Child))
    End Sub

    Public Shared Sub Parties_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   ' Assegna with no party row selected changes nothing.
                   Ui.Main.AssegnaToolStripMenuItem.PerformClick()
                   Ui.ClickItem(Ui.Main.LstParti, "Attore")
                   Assert.Equal("ROSSI MARIO ", Ui.Main.TxtDescrizioneParte.Text)
                   Ui.Main.cmbParti.Text = "C - Cliente"
                   Ui.Click(Ui.Main.CmdUpdateParti)
                   Ui.ClickItem(Ui.Main.LstParti, "Convenuto")
                   Ui.Main.cmbParti.Text = "C - Cliente"
               End Sub,
               Sub() Ui.Click(Ui.Main.CmdUpdateParti),
               Sub()
                   Ui.Main.cmbParti.Text = "N - Controparte"
                   Ui.Main.AssegnaToolStripMenuItem.PerformClick()
                   ' Column 2 holds the code chosen from cmbParti and column 3 its description.
                   ' The Convenuto row took the Controparte type even though it had been offered
                   ' Cliente a second time.
                   Assert.Equal("C|N", Ui.Column(Ui.Main.LstParti, 2))
                   Assert.Equal("Cliente|Controparte", Ui.Column(Ui.Main.LstParti, 3))
                   Ui.ClickItem(Ui.Main.LstParti, "Attore")
                   Assert.Equal("C - Cliente", Ui.Main.cmbParti.Text)
                   Ui.Main.cmbParti.Text = "0 - Ignora"
                   Ui.Click(Ui.Main.CmdUpdateParti)
                   ' With "0 - Ignora" the description column shows "0".
                   Assert.Equal("0|Controparte", Ui.Column(Ui.Main.LstParti, 3))
               End Sub)
    End Sub

    <Fact>
    Public Sub PartyLeftAsItWasWithoutPartTypes()
        Sample.MapAll()
        ' With no party types defined, updating a party leaves its code at 0.
        Db.Execute("DELETE FROM ax_def_parti")
        Dim oHome As New Home()
        oHome.WriteExport(Sample.Export())
        oHome.Run(AddressOf NoPartTypes_Child)
    End Sub

    Public Shared Sub NoPartTypes_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   Ui.ClickItem(Ui.Main.LstParti, "Attore")
                   Ui.Click(Ui.Main.CmdUpdateParti)
                   Assert.Equal("0|0", Ui.Column(Ui.Main.LstParti, 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub OfficeChosenReloadsItsPeople()
        ' Sections 1 and 2 are Civile and Penale. The assertions below show that section 1 links
        ' only to Avv. Bianchi, and section 2 links to Avv. Neri and to the person with id 1,
        ' listed as Responsabile.
        Db.Execute("INSERT INTO ax_sezioni (sz_descrizione) VALUES ('Civile'), ('Penale'); INSERT INTO ax_responsabili (re_nome) VALUES ('Avv. Bianchi'), ('Avv. Neri');" &
                   "INSERT INTO ax_respo_sezioni (rs_id_sezione, rs_id_utente) VALUES (1, 2), (2, 3), (2, 1)")
        Call New Home().Run(AddressOf Offices_Child)
    End Sub

    Public Shared Sub Offices_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   Assert.Equal("Civile|Penale", String.Join("|", Ui.Main.CmbSezione.Items.Cast(Of String)))
                   Assert.Equal("Avv. Bianchi", String.Join("|", Ui.Main.CmbResponsabile.Items.Cast(Of String)))
                   Ui.Main.CmbSezione.SelectedIndex = 1
                   ' Sorting makes the check independent of the order in which the people are
                   ' loaded.
                   Assert.Equal("Avv. Neri|Responsabile", String.Join("|", Ui.Main.CmbTitolare.Items.Cast(Of String).OrderBy(Function(s) s)))
                   Assert.True(Ui.Main.CmbResponsabile.Enabled)
               End Sub)
    End Sub
End Class

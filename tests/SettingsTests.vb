''' <summary>
''' Jobs 3 and 4: the zone settings and the mapping rules of the settings tab.
''' </summary>
Public Class SettingsTests
    ''' <summary>
    ''' Db.Reset sits in the constructor because xUnit builds a new instance for each Fact, so every
    ''' test starts from the same database rows.
    ''' </summary>
    Public Sub New()
        Db.Reset()
    End Sub

    <Fact>
    Public Sub FirstStartWritesPlaceholdersAndSaveWritesTyped()
        Dim oHome As New Home()
        Assert.Contains("MSG Salvataggio Impostazioni: Impostazioni salvate", oHome.Run(AddressOf FirstStartAndSave_Child))
        ' Section C was emptied before saving, yet the stored value is the lower-case "sezione c
        ' da definire", so an empty section text gets a placeholder instead of staying blank; the
        ' notice days go from the first-start 7 to the typed 10.
        Assert.Equal("1|Ruolo Generale n.|Elenco Parti|sezione c da definire|10", Db.Rows("SELECT id, pw_sezione_a, pw_sezione_b, pw_sezione_c, pw_gg_preavviso FROM ax_pw_parametri"))
        ' A second run checks that start-up reads the saved values back into the text boxes.
        oHome.Run(AddressOf SavedSettingsRead_Child)
    End Sub

    Public Shared Sub FirstStartAndSave_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   Assert.Equal("sezione A da definire|sezione B da definire|sezione C da definire|7", Db.Rows("SELECT pw_sezione_a, pw_sezione_b, pw_sezione_c, pw_gg_preavviso FROM ax_pw_parametri"))
                   ' Index 1 is the settings tab, so the next step works on its fields.
                   Ui.Main.TabMain.SelectedIndex = 1
               End Sub,
               Sub()
                   Assert.Equal("sezione A da definire", Ui.Main.TxtSezA.Text)
                   ' Box_A stays hidden while section A still holds its placeholder and must
                   ' appear once a real name is saved.
                   Assert.False(Ui.Main.Box_A.Visible)
                   Ui.Main.TxtSezA.Text = "Ruolo Generale n."
                   Ui.Main.TxtSezB.Text = "Elenco Parti"
                   ' This is left empty on purpose to test the placeholder rule that the parent
                   ' test checks.
                   Ui.Main.TxtSezC.Text = ""
                   Ui.Main.txtGiorniPreAvviso.Text = "10"
                   Ui.Click(Ui.Main.CmdSalvaImp)
                   Assert.True(Ui.Main.Box_A.Visible)
               End Sub)
    End Sub

    Public Shared Sub SavedSettingsRead_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub() Assert.Equal("Ruolo Generale n.|Elenco Parti|sezione c da definire|10", String.Join("|", Ui.Main.TxtSezA.Text, Ui.Main.TxtSezB.Text, Ui.Main.TxtSezC.Text, Ui.Main.txtGiorniPreAvviso.Text)))
    End Sub

    <Fact>
    Public Sub MappingAddedListedEditedAndDeleted()
        Sample.Configure()
        Dim oHome As New Home()
        oHome.WriteExport(Sample.Export())
        ' The delete confirmation is asked twice, answered No and then Yes, and its text must
        ' reach the output.
        Assert.Contains("MSG Cancellazio Riga: Eliminare il record selezionato?", oHome.Run(AddressOf Mapping_Child))
        ' Rows are joined by ";" and columns by "|". Only the B and C mappings remain. B stores
        ' position index 1 as "Attore / Istante / Ricorrente", and C, set with no position, stores
        ' it empty.
        Assert.Equal("2|Attore|Parte|1|Attore / Istante / Ricorrente|0;3|Scadenza/Termine|Scadenza|2||0", Db.Rows("SELECT idsezione, etichetta, assegnazione, tipo_campo_speciale, pos_proc, tipo_utilizzo FROM ax_pw_parametri_dettagli ORDER BY id"))
    End Sub

    Public Shared Sub Mapping_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   ' The label list of section A has exactly these six entries in this order.
                   Assert.Equal("Numero di Ruolo|Giudice|Sezione|Materia|Stato|Prossima Udienza", String.Join("|", Ui.Main.CmbEtichetta_A.Items.Cast(Of String)))
                   Ui.Main.CmbEtichetta_A.Text = "Giudice"
                   Ui.Main.CmbAssegnazione_A.Text = ".Giudice"
                   Ui.Main.ChkRicerca_A.Checked = True
                   Ui.Main.cmbUtilizza_A.SelectedIndex = 1
                   Ui.Click(Ui.Main.CmdNuovo_A)
                   ' The new row's columns 1 to 4 hold the label, the assignment, the search flag
                   ' and the text of the chosen usage (index 1).
                   Assert.Equal("Giudice|.Giudice|True|Solo Inserimento Nuove Pratiche", String.Join("|", Enumerable.Range(1, 4).Select(Function(c) Ui.Column(Ui.Main.Lst_A, c))))
                   ' The controls are changed before the row is clicked, so the next assert shows
                   ' that selecting the row loads them back from it.
                   Ui.Main.ChkRicerca_A.Checked = False
                   Ui.Main.cmbUtilizza_A.SelectedIndex = 0
                   Ui.ClickItem(Ui.Main.Lst_A, "1")
                   Assert.Equal("Giudice|.Giudice|True|1", String.Join("|", Ui.Main.CmbEtichetta_A.Text, Ui.Main.CmbAssegnazione_A.Text, Ui.Main.ChkRicerca_A.Checked, Ui.Main.cmbUtilizza_A.SelectedIndex))
                   Ui.Main.CmbAssegnazione_A.Text = "Stato"
                   Ui.Click(Ui.Main.CmdModifica_A)
                   ' Changing the assignment to Stato updates the single row and also recomputes
                   ' tipo_campo_speciale, which becomes 5.
                   Assert.Equal("Giudice|Stato|5", Db.Rows("SELECT etichetta, assegnazione, tipo_campo_speciale FROM ax_pw_parametri_dettagli"))
                   Assert.Equal("Stato", Ui.Column(Ui.Main.Lst_A, 2))
                   ' After an edit, Modifica stays disabled until a row is selected again.
                   Assert.False(Ui.Main.CmdModifica_A.Enabled)
                   Ui.ClickItem(Ui.Main.Lst_A, "1")
                   ' The queued reply answers the confirmation raised by the next step's click, so
                   ' it must be queued before that click.
                   Ui.Answers.Enqueue("No")
               End Sub,
               Sub() Ui.Click(Ui.Main.Cmd_Cancella_A),
               Sub()
                   Assert.Equal("Giudice", Ui.Column(Ui.Main.Lst_A, 1))
                   Ui.Answers.Enqueue("Yes")
               End Sub,
               Sub() Ui.Click(Ui.Main.Cmd_Cancella_A),
               Sub()
                   Assert.Equal(0, Ui.Main.Lst_A.Items.Count)
                   Ui.Main.CmbEtichetta_B.Text = "Attore"
                   Ui.Main.CmbAssegnazione_B.Text = "Parte"
                   ' Section B needs a procedural position, so index 1 is chosen; section C is
                   ' added without one.
                   Ui.Main.CmbPosizioneProc_B.SelectedIndex = 1
                   Ui.Click(Ui.Main.CmdNuovo_B)
                   Ui.Main.CmbEtichetta_C.Text = "Scadenza/Termine"
                   Ui.Main.CmbAssegnazione_C.Text = "Scadenza"
                   Ui.Click(Ui.Main.CmdNuovo_C)
                   Assert.Equal("Attore", Ui.Column(Ui.Main.Lst_B, 1))
                   Assert.Equal("Scadenza", Ui.Column(Ui.Main.Lst_C, 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub MappingRefusedWithoutLabelAssignmentPositionOrWhenRepeated()
        Sample.Configure()
        ' A Giudice/.Giudice mapping is in place before the run, so the fourth insert attempt
        ' counts as a repeat.
        Sample.Map(1, "Giudice", ".Giudice", 0)
        Dim oHome As New Home()
        oHome.WriteExport(Sample.Export())
        Dim sOut As String = oHome.Run(AddressOf MappingRefused_Child)
        ' There is one message per click, in order: no label, no assignment, no position, a
        ' repeated mapping, and an edit with the assignment cleared.
        Assert.Contains("MSG Inserimento: Selezionare Etichetta" & vbLf & "MSG Inserimento: Selezionare Assegnazione" & vbLf & "MSG Inserimento: Selezionare Posizione Processuale" & vbLf & "MSG Inserimento Nuovo: Correlazione già impostata, impossibile aggiungere" & vbLf & "MSG Inserimento: Selezionare Assegnazione", sOut)
        ' Only the mapping made before the run survives, so none of the refused inserts or edits
        ' wrote a row.
        Assert.Equal("Giudice|.Giudice", Db.Rows("SELECT etichetta, assegnazione FROM ax_pw_parametri_dettagli"))
    End Sub

    Public Shared Sub MappingRefused_Child()
        ' Each refusal clears one combo with SelectedIndex -1 while the others keep their values.
        ' With the position still cleared, the .Giudice attempt reports the repeat and not the
        ' missing position.
        Ui.Run(AddressOf Startup.Main,
               Sub() Ui.Main.CmbEtichetta_A.SelectedIndex = -1,
               Sub() Ui.Click(Ui.Main.CmdNuovo_A),
               Sub() Ui.Main.CmbEtichetta_A.Text = "Giudice",
               Sub() Ui.Main.CmbAssegnazione_A.SelectedIndex = -1,
               Sub() Ui.Click(Ui.Main.CmdNuovo_A),
               Sub() Ui.Main.CmbAssegnazione_A.Text = "Parte",
               Sub() Ui.Main.CmbPosizioneProc_A.SelectedIndex = -1,
               Sub() Ui.Click(Ui.Main.CmdNuovo_A),
               Sub() Ui.Main.CmbAssegnazione_A.Text = ".Giudice",
               Sub() Ui.Click(Ui.Main.CmdNuovo_A),
               Sub() Ui.ClickItem(Ui.Main.Lst_A, "1"),
               Sub() Ui.Main.CmbAssegnazione_A.SelectedIndex = -1,
               Sub() Ui.Click(Ui.Main.CmdModifica_A))
    End Sub
End Class

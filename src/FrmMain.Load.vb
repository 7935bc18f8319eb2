' Prepares the main form when it loads, reading lookup tables through the shared connection CNALEX
' and choosing between a reduced add-file mode and the full setup. When a file path given on the
' command line opens, the form hides the new-entry controls, shows the folder list, sets
' AddFileOnly and stops loading there. Otherwise section, responsible-person and calendar settings
' are read in a fixed order, because Verifica_Sezioni sets Usa_Sezione before Load picks between
' sections and responsibles. Load_Combo splits the acquired text Testo_Acq into three blocks at
' the markers typed in TxtSezA/B/C, and each block's label list is then filled from its lines plus
' stored labels.
Imports System.Data.OleDb

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' End stops the whole application at once, whether the button or the menu item was clicked.
    ''' </summary>
    Private Sub CmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEsci.Click, EsciToolStripMenuItem.Click
        End
    End Sub

    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Text = "MelroNix QuickPick"

        ' This runs before the command-line check, so the combo lists are filled in both modes; it
        ' also queries CNALEX, so that connection must already be open when the form loads.
        Initialize_Combo()

        ' A True result means the form is already switched to add-file mode, so the section, list
        ' and calendar setup below is skipped.
        If GetComandLineArgs() = True Then
            AddFileOnly = True
            Exit Sub
        End If
        AddFileOnly = False

        Initialize_Section()

        Load_List_A()
        Load_List_B()
        Load_List_C()

        gBoxParti.Visible = False


        ' This must come before the Usa_Sezione test, because it is the only step here that sets
        ' that flag to True.
        Verifica_Sezioni()

        If Usa_Sezione = False Then
            ' Without sections, every responsible not flagged as hidden is loaded. With sections,
            ' only the section list is filled, and the responsible combos stay disabled from
            ' Verifica_Sezioni until LoadResponsabili(True) is run for a chosen section.
            LoadResponsabili(False)
        Else
            LoadSezioni()
        End If

        Load_pu_id()

        MainOpenData()

    End Sub

    ''' <summary>
    ''' Returns True only when a file argument exists, is not the excluded text file, and OpenFile
    ''' succeeds; only in that case is the interface changed.
    ''' </summary>
    Public Function GetComandLineArgs() As Boolean
        Dim sFileName() As String
        GetComandLineArgs = False

        ' Element 0 holds the program's own path, so a passed file name starts at index 1.
        sFileName = System.Environment.GetCommandLineArgs

        'Either way, this will always be supplied by VB
        If sFileName.Length > 1 Then
            'Do something with the filename.
            If UCase(sFileName(1)).Contains("POLISWEB.TXT") Then
                ' Leaving here returns False, so Load carries on with the normal setup.
                Exit Function
            Else
                ' The argument is appended to whatever txtFileName already holds, not assigned to
                ' it.
                txtFileName = txtFileName + sFileName(1)
                ' A string compared with "" using > is True for any non-empty text.
                If txtFileName > "" Then

                    ' Compares the last three characters in lower case, so a path ending in ".EML"
                    ' also matches.
                    If (txtFileName.Substring(txtFileName.Length - 3)).ToLower() = "eml" Then
                        ' A failed activation check only shows a message; OpenFile is still
                        ' attempted afterwards.
                        If (VerificaAttivazioneEML() = False) Then
                            MsgBox("Errore nella verifica delle licenze, contattare il supporto melronix. (http://help.support.example/)", MsgBoxStyle.Critical, "Verifica Attivazione")
                        End If
                    End If

                    If OpenFile() = True Then

                        PnlNuovo.Visible = False
                        RdbtTipoScelta_2.Visible = False
                        RdbtTipoScelta_1.Visible = False

                        ' Index 1 is the second tab; removing it shifts any later tab down by one.
                        TabAcq.TabPages.Remove(TabAcq.TabPages(1))
                        TabMain.TabPages.Remove(TabMain.TabPages(1))


                        txtNomeFile.Visible = True
                        lblNomeFile.Visible = True
                        lstCartelle.Visible = True
                        lblIstruzioni.Text = "---- Selezionare la cartella ----"
                        cmdAddFileSelreliaPro.Visible = True

                        MenuStrip1.Visible = False


                        GetComandLineArgs = True
                    End If
                End If
            End If
        End If
    End Function


    ''' <summary>
    ''' True when at least one activation row of type MelroNix_S5 exists for this workstation name.
    ''' The number of rows does not matter.
    ''' </summary>
    Private Function VerificaAttivazioneEML() As Boolean
        Dim cmd As OleDbCommand
        Dim dr As OleDbDataReader
        Dim sSQL As String

        ' The host value is bound to the ? placeholder; OleDb matches parameters by position, not
        ' by name.
        sSQL = "SELECT *  FROM ax_attivazioni WHERE host=?" & " AND Tipo='MelroNix_S5'"

        cmd = New OleDbCommand(sSQL, CNALEX)
        cmd.Parameters.AddWithValue("host", System.Windows.Forms.SystemInformation.ComputerName)
        dr = cmd.ExecuteReader()
        If dr.HasRows Then
            VerificaAttivazioneEML = True
        Else
            VerificaAttivazioneEML = False
        End If
        dr.Close()
        dr = Nothing
    End Function

    ''' <summary>
    ''' Fills the fixed choices for the three sections A, B and C, then adds choices read from the
    ''' database. The selections at the end rely on each list holding at least its fixed items.
    ''' </summary>
    Private Sub Initialize_Combo()


        CmbPosizioneProc_A.Items.Clear()
        CmbPosizioneProc_B.Items.Clear()
        CmbPosizioneProc_C.Items.Clear()

        CmbPosizioneProc_A.Items.Add("Nessuno")
        CmbPosizioneProc_A.Items.Add("Attore / Istante / Ricorrente")
        CmbPosizioneProc_A.Items.Add("Convenuto / Controparte / Resistente")

        CmbAssegnazione_A.Items.Add("Parte")
        CmbAssegnazione_A.Items.Add("Scadenza")
        CmbAssegnazione_A.Items.Add("Riferimento/Sezione")
        CmbAssegnazione_A.Items.Add("Materia")
        CmbAssegnazione_A.Items.Add("Stato")

        cmbUtilizza_A.Items.Add("Inserimento Nuove e Aggiornamento")
        cmbUtilizza_A.Items.Add("Solo Inserimento Nuove Pratiche")
        cmbUtilizza_A.Items.Add("Solo Aggiornamento Pratiche Esistenti")

        '-------------------------------------------------------------
        CmbPosizioneProc_B.Items.Add("Nessuno")
        CmbPosizioneProc_B.Items.Add("Attore / Istante / Ricorrente")
        CmbPosizioneProc_B.Items.Add("Convenuto / Controparte / Resistente")

        CmbAssegnazione_B.Items.Add("Parte")
        CmbAssegnazione_B.Items.Add("Scadenza")
        CmbAssegnazione_B.Items.Add("Riferimento/Sezione")
        CmbAssegnazione_B.Items.Add("Materia")
        CmbAssegnazione_B.Items.Add("Stato")

        cmbUtilizza_B.Items.Add("Inserimento Nuove e Aggiornamento")
        cmbUtilizza_B.Items.Add("Solo Inserimento Nuove Pratiche")
        cmbUtilizza_B.Items.Add("Solo Aggiornamento Pratiche Esistenti")

        '----------------------------------------------------------------
        CmbPosizioneProc_C.Items.Add("Nessuno")
        CmbPosizioneProc_C.Items.Add("Attore / Istante / Ricorrente")
        CmbPosizioneProc_C.Items.Add("Convenuto / Controparte / Resistente")

        CmbAssegnazione_C.Items.Add("Parte")
        CmbAssegnazione_C.Items.Add("Scadenza")
        CmbAssegnazione_C.Items.Add("Riferimento/Sezione")
        CmbAssegnazione_C.Items.Add("Materia")
        CmbAssegnazione_C.Items.Add("Stato")

        cmbUtilizza_C.Items.Add("Inserimento Nuove e Aggiornamento")
        cmbUtilizza_C.Items.Add("Solo Inserimento Nuove Pratiche")
        cmbUtilizza_C.Items.Add("Solo Aggiornamento Pratiche Esistenti")

        ' The procedural-position combos start disabled; this method never enables them.
        CmbPosizioneProc_A.Enabled = False
        CmbPosizioneProc_B.Enabled = False
        CmbPosizioneProc_C.Enabled = False

        CmbCerca.Items.Add("Cliente")
        CmbCerca.Items.Add("Codice Pratica")
        CmbCerca.Items.Add("Oggetto Pratica")

        Dim rs1 As OleDbDataReader
        Dim cmd1 As OleDbCommand
        Dim sSql As String
        Dim cValue As String

        ' Each correlato value is added with a leading dot, so a row holding X appears as ".X"
        ' after the five fixed assignment choices.
        sSql = "SELECT correlato FROM ax_pw_traslazione"
        cmd1 = New OleDbCommand(sSql, CNALEX)
        rs1 = cmd1.ExecuteReader()
        If rs1.HasRows Then
            Do While rs1.Read()
                cValue = "." & rs1("correlato").ToString
                CmbAssegnazione_A.Items.Add(cValue)
                CmbAssegnazione_B.Items.Add(cValue)
                CmbAssegnazione_C.Items.Add(cValue)
            Loop
        End If

        rs1.Close()
        rs1 = Nothing

        sSql = "SELECT * FROM ax_def_parti where pi_visibile<>0 and pi_id_professione=1 "
        cmbParti.Items.Clear()

        cmd1 = New OleDbCommand(sSql, CNALEX)
        rs1 = cmd1.ExecuteReader()
        ' The ignore entry is always the first item, ahead of the parties read below.
        cmbParti.Items.Add("0 - Ignora")
        If rs1.HasRows Then
            Do While rs1.Read()
                ' Each party is shown as its short code and description joined by " - ".
                cValue = rs1("pi_sigla_tipo").ToString & " - " & rs1("pi_desc_tipo").ToString
                cmbParti.Items.Add(cValue)
            Loop

            cmbParti.SelectedIndex = 0

        End If

        rs1.Close()
        rs1 = Nothing


        ' Index 0 is "Parte", which was added above, so this selection does not depend on the
        ' database rows.
        CmbAssegnazione_A.SelectedIndex = 0
        CmbAssegnazione_B.SelectedIndex = 0
        CmbAssegnazione_C.SelectedIndex = 0

        CmbCerca.SelectedIndex = 0

        cmbUtilizza_A.SelectedIndex = 0
        cmbUtilizza_B.SelectedIndex = 0
        cmbUtilizza_C.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Only the first row of ax_outlook is read. Both item ids must be non-zero for bCan_Insert to
    ''' be set, and this method never sets it back to False.
    ''' </summary>
    Private Sub Load_pu_id()
        Dim rs As OleDbDataReader
        Dim cmd As OleDbCommand
        Dim sSql As String

        sSql = "Select * from ax_outlook"

        cmd = New OleDbCommand(sSql, CNALEX)
        rs = cmd.ExecuteReader()

        If rs.HasRows Then

            rs.Read()

            Pu_id_udienza = rs("ol_id_voce_udienza")
            Pu_id_adempimento = rs("ol_id_voce_scadenza")

        End If

        ' If the table is empty, both ids keep whatever values they already had.
        If Pu_id_adempimento <> 0 And Pu_id_udienza <> 0 Then
            bCan_Insert = True
        Else
            MsgBox("Attenzione impostare i parametri della sincronia agenda con outlook per poter salvare le scadenze", MsgBoxStyle.Critical, Nothing)
        End If

        rs.Close()
        rs = Nothing
    End Sub

    ''' <summary>
    ''' count(*) always returns one row, so nTot holds the number of sections. Any section switches
    ''' the form to section mode and disables the responsible combos until a section is chosen.
    ''' </summary>
    Private Sub Verifica_Sezioni()

        Dim sSql As String
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader
        Dim nTot As Integer

        sSql = "SELECT count(*) FROM ax_sezioni"

        cmd = New OleDbCommand(sSql, CNALEX)
        rs = cmd.ExecuteReader()
        If rs.HasRows Then

            rs.Read()
            nTot = rs.Item(0)
        End If

        rs.Close()
        rs = Nothing

        If nTot > 0 Then
            Usa_Sezione = True
            CmbResponsabile.Enabled = False
            CmbTitolare.Enabled = False
        Else
            CmbSezione.Visible = False
            LblSezione.Visible = False
            CmbResponsabile.Enabled = True
            CmbTitolare.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Adds each section description in table order and selects the first one.
    ''' </summary>
    Private Sub LoadSezioni()

        Dim sSql As String
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader

        sSql = "SELECT * FROM ax_sezioni"

        cmd = New OleDbCommand(sSql, CNALEX)
        rs = cmd.ExecuteReader()
        If rs.HasRows Then
            While rs.Read()
                CmbSezione.Items.Add(rs("sz_descrizione"))
            End While
        End If
        rs.Close()
        rs = Nothing

        CmbSezione.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Returns the id of the first section whose description matches, or 0 when none does. A
    ''' Nothing name is searched as the empty string.
    ''' </summary>
    Private Function Search_Sezione(ByVal sNome As String) As Long
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader
        Dim sSql As String
        Dim rValue As Long

        sSql = "SELECT sz_id_sezione FROM ax_sezioni WHERE sz_descrizione = ?"

        rValue = 0

        cmd = New OleDbCommand(sSql, CNALEX)
        cmd.Parameters.AddWithValue("sz_descrizione", If(sNome, ""))
        rs = cmd.ExecuteReader()

        If rs.HasRows Then
            rs.Read()
            rValue = rs.Item(0)
        End If
        rs.Close()
        rs = Nothing
        cmd = Nothing

        Return rValue

    End Function

    ''' <summary>
    ''' Returns the id of the first responsible whose name matches, or 0 when none does. A Nothing
    ''' name is searched as the empty string.
    ''' </summary>
    Private Function Search_Respo(ByVal sNome As String) As Long

        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader
        Dim sSql As String
        Dim rValue As Long

        sSql = "SELECT re_id_responsabile FROM ax_responsabili WHERE re_nome = ?"

        rValue = 0

        cmd = New OleDbCommand(sSql, CNALEX)
        cmd.Parameters.AddWithValue("re_nome", If(sNome, ""))
        rs = cmd.ExecuteReader()

        If rs.HasRows Then
            rs.Read()
            rValue = rs.Item(0)
        End If
        rs.Close()
        rs = Nothing
        cmd = Nothing

        Return rValue

    End Function

    ''' <summary>
    ''' Refills both responsible combos. With Sez True it first looks up the id of the selected
    ''' section, then lists the responsibles linked to it. Otherwise it lists every responsible not
    ''' hidden in either flag.
    ''' </summary>
    Private Sub LoadResponsabili(ByVal Sez As Boolean)

        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader
        Dim sSql As String

        Dim rsId As Long
        Dim nSez As String

        CmbResponsabile.Items.Clear()
        CmbTitolare.Items.Clear()

        If Sez = True Then
            ' CmbSezione must have a selection here; LoadSezioni selects the first item.
            nSez = CmbSezione.SelectedItem.ToString

            sSql = "SELECT sz_id_sezione FROM ax_sezioni WHERE sz_descrizione = ?"
            cmd = New OleDbCommand(sSql, CNALEX)
            cmd.Parameters.AddWithValue("sz_descrizione", nSez)
            rs = cmd.ExecuteReader()
            If rs.HasRows Then
                rs.Read()
                rsId = rs("sz_id_sezione")
            End If
            rs.Close()
            rs = Nothing
            cmd = Nothing

            ' rsId is a number joined directly into the text, and it stays 0 when no section
            ' description matched.
            sSql = "SELECT ax_sezioni.sz_id_sezione, ax_responsabili.re_nome FROM ax_respo_sezioni " & "INNER JOIN ax_sezioni ON ax_respo_sezioni.rs_id_sezione = ax_sezioni.sz_id_sezione " & "INNER JOIN ax_responsabili ON ax_respo_sezioni.rs_id_utente = ax_responsabili.re_id_responsabile " & "WHERE ax_sezioni.sz_id_sezione = " & rsId

            cmd = New OleDbCommand(sSql, CNALEX)
            rs = cmd.ExecuteReader()
            If rs.HasRows Then
                While rs.Read()
                    CmbResponsabile.Items.Add(rs("re_nome"))
                    CmbTitolare.Items.Add(rs("re_nome"))
                End While
                ' The combos are enabled only when the section has at least one linked
                ' responsible; otherwise they stay empty and disabled.
                CmbResponsabile.Enabled = True
                CmbTitolare.Enabled = True
                CmbResponsabile.SelectedIndex = 0
                CmbTitolare.SelectedIndex = 0
            End If
            rs.Close()
            rs = Nothing
            cmd = Nothing
        Else
            sSql = "SELECT * from ax_responsabili where (re_nascondi = 0) AND (re_nascondi_agenda = 0)"

            cmd = New OleDbCommand(sSql, CNALEX)
            rs = cmd.ExecuteReader()
            If rs.HasRows Then
                While rs.Read()
                    CmbResponsabile.Items.Add(rs("re_nome"))
                    CmbTitolare.Items.Add(rs("re_nome"))
                End While

                CmbResponsabile.SelectedIndex = 0
                CmbTitolare.SelectedIndex = 0
            End If
            rs.Close()
            rs = Nothing
            cmd = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Splits Testo_Acq into sTestoA, sTestoB and sTestoC. Each block starts after the line holding
    ''' its marker text and ends before the next marker, or before "Utente:" for the last block.
    ''' Numero_di_Ruolo is taken from the rest of the A marker line.
    ''' </summary>
    Private Sub Load_Combo()
        Dim n1 As Long
        Dim n2 As Long
        Dim n3 As Long
        Dim p1 As Long
        Dim p2 As Long

        ' When the C marker is missing, the tail from "Utente:" onward is cut off and appended
        ' again after a new line holding the C marker. This lets the searches below find all three
        ' markers. InStr is 1-based and Substring is 0-based, so the -1 gives the 0-based start of
        ' "Utente:".
        If InStr(1, Testo_Acq, TxtSezC.Text) < 1 Then
            p2 = InStr(1, Testo_Acq, "Utente:") - 1
            sTestoC = Testo_Acq.Substring(p2, Len(Testo_Acq) - p2)
            Testo_Acq = Replace(Testo_Acq, sTestoC, "")
            Testo_Acq = Testo_Acq + vbCrLf
            Testo_Acq = Testo_Acq + TxtSezC.Text + " " & vbCrLf
            Testo_Acq = Testo_Acq + vbCrLf + vbCrLf
            Testo_Acq = Testo_Acq + sTestoC
        End If


        n1 = InStr(1, Testo_Acq, TxtSezA.Text, vbTextCompare)
        n2 = InStr(1, Testo_Acq, TxtSezB.Text, vbTextCompare)
        n3 = InStr(1, Testo_Acq, TxtSezC.Text, vbTextCompare)

        Dim n4 As Long
        ' n4 is the first "Utente:" at or after the C marker, which closes block C.
        n4 = InStr(CInt(n3), Testo_Acq, "Utente:", vbTextCompare)

        ' p1, p2 and p3 are the 1-based positions of the first carriage return after each marker's
        ' text, which marks the end of each marker line.
        p1 = InStr((n1 + Len(TxtSezA.Text)), Testo_Acq, vbCr, vbTextCompare)
        p2 = InStr((n2 + Len(TxtSezB.Text)), Testo_Acq, vbCr, vbTextCompare)
        Dim p3 As Long
        p3 = InStr((n3 + Len(TxtSezC.Text)), Testo_Acq, vbCr, vbTextCompare)

        ' Example: marker A at n1=1, its line break at p1=5 and marker B at n2=11 give
        ' Substring(6, 4). This starts at 0-based index 6, just past the CR LF, and stops before
        ' the line break that precedes B.
        sTestoA = Testo_Acq.Substring(CInt(p1) + 1, CInt(n2 - 2 - p1))
        sTestoB = Testo_Acq.Substring(CInt(p2), CInt(n3 - 2 - p2))
        sTestoC = Testo_Acq.Substring(CInt(p3), CInt(n4 - 1 - p3))

        Numero_di_Ruolo = Testo_Acq.Substring((n1 + Len(TxtSezA.Text)), (p1 - (n1 + Len(TxtSezA.Text))))

        sTestoA = Trim(sTestoA)
        sTestoB = Trim(sTestoB)
        sTestoC = Trim(sTestoC)

        Numero_di_Ruolo = Trim(CleanFromChr(Numero_di_Ruolo))

        ' The role number is put back as the first line of block A, so it also becomes a label
        ' candidate.
        sTestoA = "Numero di Ruolo: " & Numero_di_Ruolo & vbCrLf & sTestoA

        Load_Label_A()
        Load_Label_B()
        Load_Label_C()


    End Sub

    ''' <summary>
    ''' Builds block A's label list. Each line's text before its first colon is a candidate, a
    ''' date-like token only sets the deadline flag, and stored labels for section 1 are added if
    ''' not already present. Unlike section B, labels taken from the text are added without a
    ''' duplicate check.
    ''' </summary>
    Private Sub Load_Label_A()

        Dim b_Scadenzario As Boolean = False
        Dim cmd As OleDbCommand
        Dim sTmp As String
        Dim tVartmp = Split(sTestoA, vbCrLf)
        Dim row As [Object]

        For Each row In tVartmp
            ' A line without a colon yields the whole line as its label.
            sTmp = Split(row, ":")(0).ToString
            sTmp = Trim(CleanFromChr(sTmp))
            If sTmp.Length > 0 Then
                ' A slash found after the first character in exactly 10 characters is treated as a
                ' dd/mm/yyyy date, so only the "Scadenza/Termine" flag is set.
                If InStr(1, sTmp, "/") > 1 Then
                    If sTmp.Length = 10 Then
                        b_Scadenzario = True
                    Else
                        CmbEtichetta_A.Items.Add(sTmp)
                    End If
                Else
                    CmbEtichetta_A.Items.Add(sTmp)
                End If

            End If
        Next

        Dim s As String
        s = "SELECT Etichetta FROM ax_pw_parametri_dettagli where IdSezione=1"

        cmd = New OleDbCommand(s, CNALEX)
        Dim rs6 As OleDbDataReader
        rs6 = cmd.ExecuteReader()

        If rs6.HasRows Then

            While rs6.Read()

                ' The stored deadline label is not added here, so that "Scadenza/Termine" appears
                ' only once, at the end of the list.
                If rs6.Item(0).ToString = "Scadenza/Termine" Then
                    If b_Scadenzario = False Then b_Scadenzario = True
                Else
                    If Search_ComboBox(rs6.Item(0).ToString, CmbEtichetta_A, False) = False Then CmbEtichetta_A.Items.Add(rs6.Item(0).ToString)
                End If

            End While

        End If

        rs6.Close()
        rs6 = Nothing

        If b_Scadenzario = True Then CmbEtichetta_A.Items.Add("Scadenza/Termine")

        ' The first label is selected only when the list is not empty, which avoids setting an
        ' index on an empty combo.
        If CmbEtichetta_A.Items.Count > 0 Then CmbEtichetta_A.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Works like Load_Label_A for block B, with two differences: stored labels come from section 2
    ''' sorted by label, and every label, whether from the text or stored, is added only when it is
    ''' not already in the list.
    ''' </summary>
    Private Sub Load_Label_B()

        Dim b_Scadenzario As Boolean = False
        Dim cmd As OleDbCommand
        Dim sTmp As String
        Dim tVarTmp = Split(sTestoB, vbCrLf)
        Dim row As [Object]

        For Each row In tVarTmp
            sTmp = Split(row, ":")(0).ToString
            sTmp = Trim(CleanFromChr(sTmp))

            If sTmp.Length > 0 Then
                If InStr(1, sTmp, "/") > 1 Then
                    If sTmp.Length = 10 Then
                        b_Scadenzario = True
                    Else
                        If Search_ComboBox(sTmp, CmbEtichetta_B, False) = False Then CmbEtichetta_B.Items.Add(sTmp)
                    End If
                Else
                    If Search_ComboBox(sTmp, CmbEtichetta_B, False) = False Then CmbEtichetta_B.Items.Add(sTmp)
                End If
            End If
        Next

        Dim s As String
        s = "SELECT Etichetta FROM ax_pw_parametri_dettagli where IdSezione=2 Order By Etichetta"

        cmd = New OleDbCommand(s, CNALEX)

        Dim rs6 As OleDbDataReader
        rs6 = cmd.ExecuteReader()

        If rs6.HasRows Then
            While rs6.Read()
                If rs6.Item(0).ToString = "Scadenza/Termine" Then
                    If b_Scadenzario = False Then b_Scadenzario = True
                Else
                    If Search_ComboBox(rs6.Item(0).ToString, CmbEtichetta_B, False) = False Then CmbEtichetta_B.Items.Add(rs6.Item(0).ToString)
                End If
            End While

        End If


        rs6.Close()
        rs6 = Nothing

        If b_Scadenzario = True Then CmbEtichetta_B.Items.Add("Scadenza/Termine")

        If CmbEtichetta_B.Items.Count > 0 Then CmbEtichetta_B.SelectedIndex = 0

    End Sub


End Class

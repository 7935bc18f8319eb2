' Maps labels read from a text file to assignments in three sections, A, B and C, and stores them
' with two tables reached through the shared connection clsMain.CNALEX. ax_pw_parametri holds the
' section names and the notice period. ax_pw_parametri_dettagli holds one row per mapping, with
' IdSezione 1, 2 or 3. Each section follows the same cycle: clicking a list row stores its Id in
' SelId_A, SelId_B or SelId_C and fills the editing controls from that row. The new and delete
' buttons write to the table and then reload that section's list from the database. Each reader is
' closed before the next command runs on the shared connection.
Imports System.Data.OleDb

Partial Public Class FrmMain
    Inherits Form

#Region "Load_Section"

    ''' <summary>
    ''' Fills CmbEtichetta_C from two sources: the text in sTestoC, one candidate per line, then the
    ''' section 3 rows already in the database. Labels containing "/" that are exactly 10 characters
    ''' long are not listed; they only set EsistiS. A database row "Scadenza/Termine" also only sets
    ''' EsistiS. In either case "Scadenza/Termine" is appended once, after all other labels. For
    ''' example, "ab/cd/efgh" (10 characters) only sets the flag, while "Tipo/Atto" is listed as it
    ''' is.
    ''' </summary>
    Private Sub Load_Label_C()
        Dim OleCmd As OleDbCommand
        Dim sSQL As String
        Dim aTesto As Object
        Dim aRiga As Object
        Dim vTesto As Object
        Dim EsistiS As Boolean = False
        Dim oReadC As OleDbDataReader

        'Carica dati dal file di testo
        aTesto = Split(sTestoC, vbNewLine)
        For Each vTesto In aTesto
            'prende la prima parte della riga prima dei due punti
            Dim sDaCercare As String

            ' Split always returns at least one element, so aRiga(0) exists even when the line has
            ' no colon; in that case the whole line is the label. An empty line gives an empty
            ' first element, which the length test below skips.
            aRiga = Split(vTesto, ":")

            sDaCercare = aRiga(0).ToString()

            ' Cleaning happens before the length and slash tests, so a line made only of
            ' characters that CleanFromChr removes, or only of spaces, is dropped.
            sDaCercare = Trim(MdFunction.CleanFromChr(sDaCercare))

            If sDaCercare.Length > 0 Then

                ' InStr is 1-based and returns 0 when the slash is absent. The test ">1" therefore
                ' means "contains a slash that is not the first character", and a label starting
                ' with "/" goes to the plain add below.
                If (InStr(1, sDaCercare, "/") > 1) Then
                    If sDaCercare.Length = 10 Then
                        EsistiS = True
                    Else
                        Me.CmbEtichetta_C.Items.Add(sDaCercare)
                    End If
                Else

                    Me.CmbEtichetta_C.Items.Add(sDaCercare)
                End If

            End If

        Next

        'Aggiunge label già esistenti
        sSQL = "SELECT Etichetta FROM ax_pw_parametri_dettagli where IdSezione=3"
        OleCmd = New OleDbCommand(sSQL, clsMain.CNALEX)
        oReadC = OleCmd.ExecuteReader


        ' Database labels are added only when MdFunction.Search_ComboBox, called with False,
        ' returns False. This keeps labels already taken from the text file from being listed
        ' twice. "Scadenza/Termine" is held back here so it is added at the end instead.
        If oReadC.HasRows Then
            Do While oReadC.Read
                If oReadC.Item(0).ToString = "Scadenza/Termine" Then

                    If Not EsistiS Then
                        EsistiS = True
                    End If
                Else
                    If Not (MdFunction.Search_ComboBox(oReadC.Item(0).ToString, Me.CmbEtichetta_C, False)) Then
                        Me.CmbEtichetta_C.Items.Add(oReadC.Item(0).ToString)
                    End If
                End If
            Loop
        End If
        ' Closing the reader frees the shared connection for the following commands.
        oReadC.Close()
        oReadC = Nothing

        If EsistiS Then
            Me.CmbEtichetta_C.Items.Add("Scadenza/Termine")
        End If

        ' Selecting the first entry gives the combo a default, so the new button's SelectedIndex
        ' check passes without user action. An empty combo is left with no selection.
        If Me.CmbEtichetta_C.Items.Count > 0 Then
            Me.CmbEtichetta_C.SelectedIndex = 0
        End If
    End Sub

    'Carica le sezioni definibili dall'utente
    Private Sub Initialize_Section()
        Dim oleCmd As OleDbCommand
        Dim oRead As OleDbDataReader
        Dim sSQL As String
        'Cerca le impostazioni generali
        sSQL = "SELECT * FROM ax_pw_parametri WHERE Id = 1"
        ' Only the settings row with Id 1 is read. Its three section names and notice days fill
        ' the text boxes.
        oleCmd = New OleDbCommand(sSQL, clsMain.CNALEX)
        oRead = oleCmd.ExecuteReader


        If oRead.HasRows Then
            oRead.Read()
            Me.TxtSezA.Text = oRead("pw_sezione_a").ToString()
            Me.TxtSezB.Text = oRead("pw_sezione_b").ToString()
            Me.TxtSezC.Text = oRead("pw_sezione_c").ToString()
            Me.txtGiorniPreAvviso.Text = oRead("pw_gg_preavviso").ToString()
            ' A blank section A name hides Box_A. CmdSalvaImp_Click later relies on Box_A's
            ' visibility to decide whether to refill blank names.
            If Len(Me.TxtSezA.Text) < 1 Then
                Me.Box_A.Visible = False
            End If
        Else
            ' With no settings row yet, the defaults are shown and also written to the table with
            ' a notice period of 7. Box_A stays hidden until the first save.
            Me.TxtSezA.Text = "sezione A da definire"
            Me.TxtSezB.Text = "sezione B da definire"
            Me.TxtSezC.Text = "sezione C da definire"

            Dim mySQL As String
            mySQL = "INSERT Into ax_pw_parametri (pw_sezione_a, pw_sezione_b, pw_sezione_c, pw_gg_preavviso) Values (?,?,?,?)"

            ' OleDb binds "?" markers by position, so the parameters must be added in the same
            ' order as the column list; the names passed are only labels.
            Using cmd = New OleDbCommand(mySQL, clsMain.CNALEX)
                cmd.CommandType = CommandType.Text
                cmd.Parameters.AddWithValue("pw_sezione_a", Me.TxtSezA.Text)
                cmd.Parameters.AddWithValue("pw_sezione_b", Me.TxtSezB.Text)
                cmd.Parameters.AddWithValue("pw_sezione_c", Me.TxtSezC.Text)
                cmd.Parameters.AddWithValue("pw_gg_preavviso", 7)
                cmd.ExecuteNonQuery()
            End Using
            Me.Box_A.Visible = False
        End If
        oRead.Close()
        oRead = Nothing
    End Sub


#End Region

#Region "Open File"

    ''' <summary>
    ''' Returns True only when the chosen file exists; in that case its text goes into Testo_Acq and
    ''' txtFilePW. An empty txtFileName means the default polisweb.txt under the local application
    ''' data folder, in an "alexpro" subfolder. That branch also reloads the label list through
    ''' Load_Combo. A given path instead has its bare file name shown in txtNomeFile. A missing file
    ''' returns False and leaves the text boxes unchanged.
    ''' </summary>
    Private Function OpenFile() As Boolean
        Dim mPosiz As Integer
        Dim bEsito As Boolean = False
        Dim sFileName As String
        Dim sNomeFile As String
        If txtFileName = "" Then
            sFileName = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\alexpro\polisweb.txt"

            If My.Computer.FileSystem.FileExists(sFileName) Then
                Testo_Acq = MdFunction.GetTextFromFile(sFileName)
                txtFilePW.Text = Testo_Acq
                bEsito = True
                Load_Combo()    ' Carica Lista Etichette
            Else
                bEsito = False
            End If
        Else
            sFileName = txtFileName
            If My.Computer.FileSystem.FileExists(sFileName) Then
                Testo_Acq = MdFunction.GetTextFromFile(sFileName)
                txtFilePW.Text = Testo_Acq
                ' Walks the path from its last character backwards, prepending each character
                ' until it meets a backslash. For example, "C:\dati\pw.txt" yields "pw.txt". A
                ' path with no backslash yields the whole string.
                For mPosiz = txtFileName.Length To 1 Step -1
                    If Mid(txtFileName, mPosiz, 1) = "\" Then
                        Exit For
                    End If
                    sNomeFile = Mid(txtFileName, mPosiz, 1) & sNomeFile
                Next
                txtNomeFile.Text = sNomeFile
                bEsito = True
            Else
                bEsito = False
            End If
        End If

        Return bEsito
    End Function

#End Region

    ''' <summary>
    ''' Saves the section names and notice days. All three checks test Box_A.Visible, so bCambiato
    ''' ends up equal to the visibility at entry. While Box_A is hidden, any blank name is replaced
    ''' by its default before saving. For example, with Box_A hidden and TxtSezB empty, "sezione B
    ''' da definire" is saved and Box_A is then shown.
    ''' </summary>
    Private Sub CmdSalvaImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalvaImp.Click
        Dim bCambiato As Boolean
        bCambiato = False
        If Me.Box_A.Visible = False Then
            If Len(Me.TxtSezA.Text) < 1 Then Me.TxtSezA.Text = "sezione A da definire"
        Else
            bCambiato = True
        End If
        If Me.Box_A.Visible = False Then
            If Len(Me.TxtSezB.Text) < 1 Then Me.TxtSezB.Text = "sezione B da definire"
        Else
            bCambiato = True
        End If
        If Me.Box_A.Visible = False Then
            If Len(Me.TxtSezC.Text) < 1 Then Me.TxtSezC.Text = "sezione c da definire"
        Else
            bCambiato = True
        End If

        Dim mySQL As String
        ' With no WHERE clause, these values are set on every row of ax_pw_parametri. The four "?"
        ' markers are bound by position in the order the parameters are added below.
        mySQL = "UPDATE ax_pw_parametri Set pw_sezione_a = ?, pw_sezione_b = ?, pw_sezione_c = ?, pw_gg_preavviso = ? "

        Using cmd = New OleDbCommand(mySQL, clsMain.CNALEX)
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("pw_sezione_a", Me.TxtSezA.Text)
            cmd.Parameters.AddWithValue("pw_sezione_b", Me.TxtSezB.Text)
            cmd.Parameters.AddWithValue("pw_sezione_c", Me.TxtSezC.Text)
            ' The notice period goes as the number in the box; Val makes a blank or other text 0.
            cmd.Parameters.AddWithValue("pw_gg_preavviso", CInt(Val(Me.txtGiorniPreAvviso.Text)))
            cmd.ExecuteNonQuery()
        End Using

        ' The True branch is empty, so the only effect is to show Box_A when it was hidden at
        ' entry, that is, after the first save.
        If bCambiato Then
        Else
            Me.Box_A.Visible = True
        End If
        MsgBox("Impostazioni salvate", MsgBoxStyle.Information, "Salvataggio Impostazioni")
    End Sub

    ''' <summary>
    ''' Only the "Parte" assignment uses a procedural position. Choosing it enables the position
    ''' combo and selects its first entry, which requires the combo to hold at least one item; any
    ''' other choice disables it.
    ''' </summary>
    Private Sub CmbAssegnazione_A_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAssegnazione_A.SelectedIndexChanged
        ' Imposta visibilità controlli Assegnazione a Parte
        If Me.CmbAssegnazione_A.Text = "Parte" Then
            Me.CmbPosizioneProc_A.Enabled = True
            Me.CmbPosizioneProc_A.SelectedIndex = 0
        Else
            Me.CmbPosizioneProc_A.Enabled = False
        End If
    End Sub

    Private Sub CmbAssegnazione_B_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAssegnazione_B.SelectedIndexChanged
        ' Imposta visibilità controlli Assegnazione a Parte
        If Me.CmbAssegnazione_B.Text = "Parte" Then
            Me.CmbPosizioneProc_B.Enabled = True
            Me.CmbPosizioneProc_B.SelectedIndex = 0
        Else
            Me.CmbPosizioneProc_B.Enabled = False
        End If
    End Sub

    Private Sub CmbAssegnazione_C_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAssegnazione_C.SelectedIndexChanged
        ' Imposta visibilità controlli Assegnazione a Parte
        If Me.CmbAssegnazione_C.Text = "Parte" Then
            Me.CmbPosizioneProc_C.Enabled = True
            Me.CmbPosizioneProc_C.SelectedIndex = 0
        Else
            Me.CmbPosizioneProc_C.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The list is only checked for having items, then the first selected item's first column is
    ''' read. AddList puts the record Id in that column, so CLng turns it back into the Id. The Id
    ''' is then used by the delete button and by Select_Combo_From_Id_A.
    ''' </summary>
    Private Sub Lst_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lst_A.Click
        If Me.Lst_A.Items.Count > 0 Then
            Me.CmdModifica_A.Enabled = True     'Abilita Comando : Modifica
            Me.Cmd_Cancella_A.Enabled = True    'Abilita Comando : Cancella
            Me.SelId_A = CLng(Me.Lst_A.SelectedItems.Item(0).Text)
            Me.Select_Combo_From_Id_A()
        End If
    End Sub

    ''' <summary>
    ''' Same as the section A click, for section B: enables edit and delete and loads the selected
    ''' row's Id into SelId_B.
    ''' </summary>
    Private Sub Lst_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lst_B.Click
        If Me.Lst_B.Items.Count > 0 Then
            Me.CmdModifica_B.Enabled = True     'Abilita Comando : Modifica
            Me.Cmd_Cancella_B.Enabled = True    'Abilita Comando : Cancella
            Me.SelId_B = CLng(Me.Lst_B.SelectedItems.Item(0).Text)
            Me.Select_Combo_From_Id_B()
        End If
    End Sub

    ''' <summary>
    ''' Same as the section A click, for section C, filling SelId_C.
    ''' </summary>
    Private Sub Lst_C_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lst_C.Click
        If Me.Lst_C.Items.Count > 0 Then
            Me.CmdModifica_C.Enabled = True     'Abilita Comando : Modifica
            Me.Cmd_Cancella_C.Enabled = True    'Abilita Comando : Cancella
            Me.SelId_C = CLng(Me.Lst_C.SelectedItems.Item(0).Text)
            Me.Select_Combo_From_Id_C()
        End If
    End Sub

    ' Carica la lista delle correlazioni impostate per la sezione A
    Public Sub Load_List_A()
        ' Rebuilds Lst_A from scratch with every section 1 row, in the order the database returns
        ' them. Each row is shown through AddList.
        Dim oleCmd As OleDbCommand
        Dim oRead As OleDbDataReader
        Dim sSQL As String
        sSQL = "SELECT * FROM ax_pw_parametri_dettagli where IdSezione=1"
        Me.Lst_A.Items.Clear()
        oleCmd = New OleDbCommand(sSQL, clsMain.CNALEX)
        oRead = oleCmd.ExecuteReader
        If oRead.HasRows Then
            Do While oRead.Read
                AddList(Me.Lst_A, CLng(oRead.Item("Id").ToString), oRead.Item("Etichetta").ToString, oRead.Item("Assegnazione").ToString, oRead.Item("Campo_Ricerca").ToString, CInt(oRead.Item("Tipo_utilizzo").ToString))
            Loop
        End If
        oRead.Close()
        oRead = Nothing
    End Sub

    ' Carica la lista delle correlazioni impostate per la sezione B
    Public Sub Load_List_B()
        ' Rebuilds Lst_B from the section 2 rows, but shows only one row per label. Rows are
        ' sorted by Etichetta, and sEtichetta keeps the last label shown, so consecutive rows with
        ' the same label are skipped. For example, rows Alfa/Parte, Alfa/Stato and Beta/Materia
        ' give two items: the first Alfa row read, and Beta.
        Dim oleCmd As OleDbCommand
        Dim oRead As OleDbDataReader
        Dim sEtichetta As String
        Dim sSQL As String
        sSQL = "SELECT * FROM ax_pw_parametri_dettagli where IdSezione=2 ORDER BY Etichetta"
        Me.Lst_B.Items.Clear()
        oleCmd = New OleDbCommand(sSQL, clsMain.CNALEX)
        oRead = oleCmd.ExecuteReader
        If oRead.HasRows Then
            Do While oRead.Read
                'Verifica se etichette già caricata
                If sEtichetta <> oRead.Item("Etichetta") Then
                    AddList(Me.Lst_B, CLng(oRead.Item("Id").ToString), oRead.Item("Etichetta").ToString, oRead.Item("Assegnazione").ToString, oRead.Item("Campo_Ricerca").ToString, CInt(oRead.Item("Tipo_utilizzo").ToString))
                    sEtichetta = oRead.Item("Etichetta")
                End If
            Loop
        End If
        oRead.Close()
        oRead = Nothing
    End Sub

    ' Carica la lista delle correlazioni impostate per la sezione C
    Public Sub Load_List_C()
        ' Rebuilds Lst_C from every section 3 row, unfiltered, as Load_List_A does for section 1.
        Dim oleCmd As OleDbCommand
        Dim oRead As OleDbDataReader
        Dim sSQL As String
        sSQL = "SELECT * FROM ax_pw_parametri_dettagli where IdSezione=3"
        Me.Lst_C.Items.Clear()
        oleCmd = New OleDbCommand(sSQL, clsMain.CNALEX)
        oRead = oleCmd.ExecuteReader
        If oRead.HasRows Then
            Do While oRead.Read
                AddList(Me.Lst_C, CLng(oRead.Item("Id").ToString), oRead.Item("Etichetta").ToString, oRead.Item("Assegnazione").ToString, oRead.Item("Campo_Ricerca").ToString, CInt(oRead.Item("Tipo_utilizzo").ToString))
            Loop
        End If
        oRead.Close()
        oRead = Nothing
    End Sub

    ''' <summary>
    ''' Builds one ListView row with the Id first, so the list click handlers can read it back from
    ''' the item text. sItem(5) declares six slots, 0 to 5; the last one stays empty. Tipo_utilizzo
    ''' 0, 1 and 2 become their descriptions, matching the cmbUtilizza index that is stored. Any
    ''' other value, such as -1, leaves that column empty.
    ''' </summary>
    Private Sub AddList(ByVal TmpList As ListView, ByVal nId As Long, ByVal sEtichetta As String, ByVal sAssegnazione As String, ByVal sRicerca As String, ByVal nUtilizzo As Integer)
        Dim sItem(5) As String

        sItem(0) = nId
        sItem(1) = sEtichetta
        sItem(2) = sAssegnazione

        sItem(3) = sRicerca

        Select Case nUtilizzo
            Case 0
                sItem(4) = "Inserimento Nuove e Aggiornamento"
            Case 1
                sItem(4) = "Solo Inserimento Nuove Pratiche"
            Case 2
                sItem(4) = "Solo Aggiornamento Pratiche Esistenti"
        End Select

        Dim nuovo As New ListViewItem(sItem)
        TmpList.Items.Add(nuovo)
    End Sub

    Private Sub CmdNuovo_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuovo_A.Click
        ' Validation stops at the first missing choice. Assignment index 0 is the entry that
        ' requires a procedural position, the same entry the "Parte" handler enables.
        If Me.CmbEtichetta_A.SelectedIndex < 0 Then
            MsgBox("Selezionare Etichetta", vbExclamation, "Inserimento")
            Exit Sub
        End If
        If Me.CmbAssegnazione_A.SelectedIndex < 0 Then
            MsgBox("Selezionare Assegnazione", vbExclamation, "Inserimento")
            Exit Sub
        ElseIf Me.CmbAssegnazione_A.SelectedIndex = 0 Then
            If Me.CmbPosizioneProc_A.SelectedIndex < 0 Then
                MsgBox("Selezionare Posizione Processuale", vbExclamation, "Inserimento")
                Exit Sub
            End If
        End If
        Dim nSezione As Short
        nSezione = 1
        Dim sEtichetta As String
        Dim sAssegnazione As String
        Dim bRicerca As Boolean
        Dim bCampoSpeciale As Boolean
        Dim nTipo_Campo_Speciale As Integer
        Dim sSottoTipo As String
        Dim nTipoUtilizzo As Integer

        sEtichetta = Me.CmbEtichetta_A.Text
        sAssegnazione = Me.CmbAssegnazione_A.Text
        bRicerca = Me.ChkRicerca_A.Checked
        ' The usage type is stored as the combo index, so with nothing selected -1 is saved and
        ' AddList later shows an empty usage column.
        nTipoUtilizzo = Me.cmbUtilizza_A.SelectedIndex

        ' A mapping is a duplicate only when label, assignment and section all match. The same
        ' label may therefore map to several assignments.
        If Me.Ver_Esist(sEtichetta, sAssegnazione, 1) Then
            MsgBox("Correlazione già impostata, impossibile aggiungere", vbExclamation, "Inserimento Nuovo")
            Exit Sub
        End If


        ' Every named assignment is special and stores the tipo_campo_speciale code that
        ' CmdModifica_A_Click stores, 1 Parte to 5 Stato; only "Parte" stores a procedural position.
        ' Any other assignment stores False, 0 and an empty Pos_Proc.
        Select Case sAssegnazione
            Case "Parte"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 1
                sSottoTipo = Me.CmbPosizioneProc_A.Text
            Case "Scadenza"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 2
                sSottoTipo = ""

            Case "Riferimento/Sezione"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 3
                sSottoTipo = ""

            Case "Materia"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 4
                sSottoTipo = ""

            Case "Stato"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 5
                sSottoTipo = ""
            Case Else
                bCampoSpeciale = False
                nTipo_Campo_Speciale = 0
                sSottoTipo = ""
        End Select



        ' The eight "?" markers are bound in the order the parameters are added, which must follow
        ' this column list.
        Dim sSQL As String = "INSERT Into ax_pw_parametri_dettagli (IdSezione, Etichetta, Campo_Speciale, tipo_campo_speciale, Campo_Ricerca, Assegnazione, Pos_Proc, Tipo_utilizzo) Values (?,?,?,?,?,?,?,?)"

        Using cmd = New OleDbCommand(sSQL, clsMain.CNALEX)
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("IdSezione", nSezione)
            cmd.Parameters.AddWithValue("Etichetta", sEtichetta)
            cmd.Parameters.AddWithValue("Campo_Speciale", bCampoSpeciale)
            cmd.Parameters.AddWithValue("tipo_campo_speciale", nTipo_Campo_Speciale)
            cmd.Parameters.AddWithValue("Campo_Ricerca", bRicerca)
            cmd.Parameters.AddWithValue("Assegnazione", sAssegnazione)
            cmd.Parameters.AddWithValue("Pos_Proc", sSottoTipo)
            cmd.Parameters.AddWithValue("Tipo_utilizzo", nTipoUtilizzo)
            cmd.ExecuteNonQuery()
        End Using

        ' Reloading from the database shows the new row with the Id the database gave it.
        Me.Load_List_A()
    End Sub

    ''' <summary>
    ''' Adds a section 2 mapping with the same checks and coding as CmdNuovo_A_Click. Lst_B shows
    ''' one row per label, so a second assignment for an existing label is stored but does not
    ''' appear as a new list row.
    ''' </summary>
    Private Sub CmdNuovo_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuovo_B.Click
        If Me.CmbEtichetta_B.SelectedIndex < 0 Then
            MsgBox("Selezionare Etichetta", vbExclamation, "Inserimento")
            Exit Sub
        End If
        If Me.CmbAssegnazione_B.SelectedIndex < 0 Then
            MsgBox("Selezionare Assegnazione", vbExclamation, "Inserimento")
            Exit Sub
        ElseIf Me.CmbAssegnazione_B.SelectedIndex = 0 Then
            If Me.CmbPosizioneProc_B.SelectedIndex < 0 Then
                MsgBox("Selezionare Posizione Processuale", vbExclamation, "Inserimento")
                Exit Sub
            End If
        End If
        Dim nSezione As Short
        nSezione = 2
        Dim sEtichetta As String
        Dim sAssegnazione As String
        Dim bRicerca As Boolean
        Dim bCampoSpeciale As Boolean
        Dim nTipo_Campo_Speciale As Integer
        Dim sSottoTipo As String
        Dim nTipoUtilizzo As Integer

        sEtichetta = Me.CmbEtichetta_B.Text
        sAssegnazione = Me.CmbAssegnazione_B.Text
        bRicerca = Me.ChkRicerca_B.Checked
        nTipoUtilizzo = Me.cmbUtilizza_B.SelectedIndex
        If Me.Ver_Esist(sEtichetta, sAssegnazione, 2) Then
            MsgBox("Correlazione già impostata, impossibile aggiungere", vbExclamation, "Inserimento Nuovo")
            Exit Sub
        End If
        ' Same assignment-to-special-code mapping as in CmdNuovo_A_Click.
        Select Case sAssegnazione
            Case "Parte"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 1
                sSottoTipo = Me.CmbPosizioneProc_B.Text
            Case "Scadenza"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 2
                sSottoTipo = ""

            Case "Riferimento/Sezione"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 3
                sSottoTipo = ""

            Case "Materia"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 4
                sSottoTipo = ""

            Case "Stato"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 5
                sSottoTipo = ""
            Case Else
                bCampoSpeciale = False
                nTipo_Campo_Speciale = 0
                sSottoTipo = ""
        End Select

        ' Positional parameters, added below in this column order.
        Dim sSQL As String = "INSERT Into ax_pw_parametri_dettagli (IdSezione, Etichetta, Campo_Speciale, tipo_campo_speciale, Campo_Ricerca, Assegnazione, Pos_Proc, Tipo_utilizzo) Values (?,?,?,?,?,?,?,?)"

        Using cmd = New OleDbCommand(sSQL, clsMain.CNALEX)
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("IdSezione", nSezione)
            cmd.Parameters.AddWithValue("Etichetta", sEtichetta)
            cmd.Parameters.AddWithValue("Campo_Speciale", bCampoSpeciale)
            cmd.Parameters.AddWithValue("tipo_campo_speciale", nTipo_Campo_Speciale)
            cmd.Parameters.AddWithValue("Campo_Ricerca", bRicerca)
            cmd.Parameters.AddWithValue("Assegnazione", sAssegnazione)
            cmd.Parameters.AddWithValue("Pos_Proc", sSottoTipo)
            cmd.Parameters.AddWithValue("Tipo_utilizzo", nTipoUtilizzo)
            cmd.ExecuteNonQuery()
        End Using

        Me.Load_List_B()
    End Sub

    ''' <summary>
    ''' Adds a section 3 mapping, with labels taken from CmbEtichetta_C as filled by Load_Label_C,
    ''' and otherwise the same steps as CmdNuovo_A_Click.
    ''' </summary>
    Private Sub CmdNuovo_C_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuovo_C.Click
        If Me.CmbEtichetta_C.SelectedIndex < 0 Then
            MsgBox("Selezionare Etichetta", vbExclamation, "Inserimento")
            Exit Sub
        End If
        If Me.CmbAssegnazione_C.SelectedIndex < 0 Then
            MsgBox("Selezionare Assegnazione", vbExclamation, "Inserimento")
            Exit Sub
        ElseIf Me.CmbAssegnazione_C.SelectedIndex = 0 Then
            If Me.CmbPosizioneProc_C.SelectedIndex < 0 Then
                MsgBox("Selezionare Posizione Processuale", vbExclamation, "Inserimento")
                Exit Sub
            End If
        End If
        Dim nSezione As Short
        nSezione = 3
        Dim sEtichetta As String
        Dim sAssegnazione As String
        Dim bRicerca As Boolean
        Dim bCampoSpeciale As Boolean
        Dim nTipo_Campo_Speciale As Integer
        Dim sSottoTipo As String
        Dim nTipoUtilizzo As Integer

        sEtichetta = Me.CmbEtichetta_C.Text
        sAssegnazione = Me.CmbAssegnazione_C.Text
        bRicerca = Me.ChkRicerca_C.Checked
        nTipoUtilizzo = Me.cmbUtilizza_C.SelectedIndex
        If Me.Ver_Esist(sEtichetta, sAssegnazione, 3) Then
            MsgBox("Correlazione già impostata, impossibile aggiungere", vbExclamation, "Inserimento Nuovo")
            Exit Sub
        End If

        ' Same assignment-to-special-code mapping as in CmdNuovo_A_Click.
        Select Case sAssegnazione
            Case "Parte"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 1
                sSottoTipo = Me.CmbPosizioneProc_C.Text
            Case "Scadenza"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 2
                sSottoTipo = ""

            Case "Riferimento/Sezione"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 3
                sSottoTipo = ""

            Case "Materia"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 4
                sSottoTipo = ""

            Case "Stato"
                bCampoSpeciale = True
                nTipo_Campo_Speciale = 5
                sSottoTipo = ""
            Case Else
                bCampoSpeciale = False
                nTipo_Campo_Speciale = 0
                sSottoTipo = ""
        End Select


        ' Positional parameters, added below in this column order.
        Dim sSQL As String = "INSERT Into ax_pw_parametri_dettagli (IdSezione, Etichetta, Campo_Speciale, tipo_campo_speciale, Campo_Ricerca, Assegnazione, Pos_Proc, Tipo_utilizzo) Values (?,?,?,?,?,?,?,?)"

        Using cmd = New OleDbCommand(sSQL, clsMain.CNALEX)
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("IdSezione", nSezione)
            cmd.Parameters.AddWithValue("Etichetta", sEtichetta)
            cmd.Parameters.AddWithValue("Campo_Speciale", bCampoSpeciale)
            cmd.Parameters.AddWithValue("tipo_campo_speciale", nTipo_Campo_Speciale)
            cmd.Parameters.AddWithValue("Campo_Ricerca", bRicerca)
            cmd.Parameters.AddWithValue("Assegnazione", sAssegnazione)
            cmd.Parameters.AddWithValue("Pos_Proc", sSottoTipo)
            cmd.Parameters.AddWithValue("Tipo_utilizzo", nTipoUtilizzo)
            cmd.ExecuteNonQuery()
        End Using

        Me.Load_List_C()
    End Sub

    ''' <summary>
    ''' Returns True as soon as the query yields any row for the exact label, assignment and
    ''' section; the rows themselves are not read. The three parameters fill the "?" markers in
    ''' order, so their order must match the WHERE clause.
    ''' </summary>
    Private Function Ver_Esist(ByVal sEtichetta As String, ByVal sAssegnazione As String, ByVal nSezione As Integer) As Boolean
        Dim oleCmd As OleDbCommand
        Dim oRead As OleDbDataReader
        Dim sSQL As String
        Dim bEsito As Boolean
        bEsito = False
        sSQL = "SELECT * FROM ax_pw_parametri_dettagli WHERE " & "(Etichetta = ? AND Assegnazione = ?) AND IdSezione = ?"
        oleCmd = New OleDbCommand(sSQL, clsMain.CNALEX)
        oleCmd.Parameters.AddWithValue("Etichetta", sEtichetta)
        oleCmd.Parameters.AddWithValue("Assegnazione", sAssegnazione)
        oleCmd.Parameters.AddWithValue("IdSezione", nSezione)
        oRead = oleCmd.ExecuteReader
        If oRead.HasRows Then
            bEsito = True
        End If
        oRead.Close()
        oRead = Nothing
        Return bEsito
    End Function

    Private Sub Cmd_Cancella_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Cancella_A.Click
        Dim nEsito As Single
        ' MsgBox returns a MsgBoxResult, held here in a Single and compared with vbYes. Any other
        ' answer leaves the record and the list untouched.
        nEsito = MsgBox("Eliminare il record selezionato? (L'operazione non potrà essere annullata)", vbCritical + vbYesNo, "Cancellazio Riga")
        If nEsito = vbYes Then
            ' The Id comes from SelId_A, which Lst_A_Click sets from the list's first column.
            Dim sSQL As String = "DELETE FROM ax_pw_parametri_dettagli WHERE Id = " & SelId_A
            Using cmd = New OleDbCommand(sSQL, clsMain.CNALEX)
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            End Using

            ' -1 marks "no selection". Disabling edit and delete keeps them off until another list
            ' click sets a new Id.
            SelId_A = -1
            CmdModifica_A.Enabled = False
            Cmd_Cancella_A.Enabled = False
            Me.Load_List_A()
        End If
    End Sub

    ''' <summary>
    ''' Section B delete: same confirm, delete by SelId_B, reset and reload as for section A.
    ''' </summary>
    Private Sub Cmd_Cancella_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Cancella_B.Click
        Dim nEsito As Single
        nEsito = MsgBox("Eliminare il record selezionato? (L'operazione non potrà essere annullata)", vbCritical + vbYesNo, "Cancellazio Riga")
        If nEsito = vbYes Then
            Dim sSQL As String = "DELETE FROM ax_pw_parametri_dettagli WHERE Id = " & SelId_B
            Using cmd = New OleDbCommand(sSQL, clsMain.CNALEX)
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            End Using

            SelId_B = -1
            CmdModifica_B.Enabled = False
            Cmd_Cancella_B.Enabled = False
            Me.Load_List_B()
        End If
    End Sub

    ''' <summary>
    ''' Section C delete: same confirm, delete by SelId_C, reset and reload as for section A.
    ''' </summary>
    Private Sub Cmd_Cancella_C_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Cancella_C.Click
        Dim nEsito As Single
        nEsito = MsgBox("Eliminare il record selezionato? (L'operazione non potrà essere annullata)", vbCritical + vbYesNo, "Cancellazio Riga")
        If nEsito = vbYes Then
            Dim sSQL As String = "DELETE FROM ax_pw_parametri_dettagli WHERE Id = " & SelId_C
            Using cmd = New OleDbCommand(sSQL, clsMain.CNALEX)
                cmd.CommandType = CommandType.Text
                cmd.ExecuteNonQuery()
            End Using

            Me.SelId_C = -1
            Me.CmdModifica_C.Enabled = False
            Me.Cmd_Cancella_C.Enabled = False
            Me.Load_List_C()
        End If
    End Sub

    ' Imposta le Combo al'interno della scheda in Base alle correlazioni memorizzate nel DB
    Private Sub Select_Combo_From_Id_A()
        Dim oleCmd As OleDbCommand
        Dim oRead As OleDbDataReader
        Dim sSQL As String
        ' Reads the single row whose Id is SelId_A. If that row no longer exists, the controls
        ' keep their current values.
        sSQL = "SELECT * FROM ax_pw_parametri_dettagli where Id = " & SelId_A
        oleCmd = New OleDbCommand(sSQL, clsMain.CNALEX)
        oRead = oleCmd.ExecuteReader
        If oRead.HasRows Then
            oRead.Read()
            'Imposta Combo Etichetta e assegnazione
            MdFunction.Search_ComboBox(oRead.Item("Etichetta").ToString, Me.CmbEtichetta_A, True)
            ' The assignment is set before the position. If this raises
            ' CmbAssegnazione_A_SelectedIndexChanged, that handler's reset of the position combo
            ' to its first entry happens first, and the stored Pos_Proc is then applied over it.
            MdFunction.Search_ComboBox(oRead.Item("Assegnazione").ToString, Me.CmbAssegnazione_A, True)
            MdFunction.Search_ComboBox(oRead.Item("Pos_Proc").ToString, Me.CmbPosizioneProc_A, True)
            Me.ChkRicerca_A.Checked = CBool(oRead.Item("Campo_Ricerca"))
            ' Tipo_utilizzo was saved as the cmbUtilizza index, so it is restored directly as
            ' SelectedIndex.
            Me.cmbUtilizza_A.SelectedIndex = CInt(oRead.Item("Tipo_utilizzo"))
        End If
        oRead.Close()
        oRead = Nothing
    End Sub

    ' Imposta le Combo al'interno della scheda in Base alle correlazioni memorizzate nel DB
    Private Sub Select_Combo_From_Id_B()
        ' Section B version of the routine above: reads the row for SelId_B and fills the section
        ' B controls in the same order.
        Dim oleCmd As OleDbCommand
        Dim oRead As OleDbDataReader
        Dim sSQL As String
        sSQL = "SELECT * FROM ax_pw_parametri_dettagli where Id = " & SelId_B
        oleCmd = New OleDbCommand(sSQL, clsMain.CNALEX)
        oRead = oleCmd.ExecuteReader
        If oRead.HasRows Then
            oRead.Read()
            'Imposta Combo Etichetta e assegnazione
            MdFunction.Search_ComboBox(oRead.Item("Etichetta").ToString, Me.CmbEtichetta_B, True)
            MdFunction.Search_ComboBox(oRead.Item("Assegnazione").ToString, Me.CmbAssegnazione_B, True)
            MdFunction.Search_ComboBox(oRead.Item("Pos_Proc").ToString, Me.CmbPosizioneProc_B, True)
            Me.ChkRicerca_B.Checked = CBool(oRead.Item("Campo_Ricerca"))
            ' The stored usage index is restored as-is, as for section A.
            Me.cmbUtilizza_B.SelectedIndex = CInt(oRead.Item("Tipo_utilizzo"))
        End If
        oRead.Close()
        oRead = Nothing
    End Sub

End Class

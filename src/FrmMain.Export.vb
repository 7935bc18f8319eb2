' Edits rows of the ax_pw_parametri_dettagli table for three parallel sections (A, B, C) and turns
' three loaded text blocks into the LstMemory and LstParti list views. MainOpenData drives the
' load: Mem_A, Mem_B and Mem_C parse sTestoA, sTestoB and sTestoC line by line. They keep only
' labels that SearchItem finds in the table and append those rows through AddListMem, and
' Parti_Ver then copies rows whose table entry has tipo_campo_speciale 1 into LstParti. The
' CmdModifica handlers write that same code when the assignment is "Parte", so edits decide which
' labels reach the party list. Every query runs on the shared connection clsMain.CNALEX, and each
' edit handler relies on SelId_A, SelId_B or SelId_C holding the row being edited.
Imports System.Data
Imports System.Data.OleDb


Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form
#Region "Parametri C"
    ''' <summary>
    ''' Reads the row whose Id equals SelId_C and copies its values into section C's editing
    ''' controls. If no row matches, the controls keep whatever they already showed.
    ''' </summary>
    Private Sub Select_Combo_From_Id_C()
        Dim CmdVoce As OleDb.OleDbCommand
        Dim drVoce As OleDb.OleDbDataReader = Nothing

        Dim sSql As String
        sSql = "SELECT * FROM ax_pw_parametri_dettagli where Id = " & SelId_C
        CmdVoce = New OleDbCommand(sSql, clsMain.CNALEX)
        drVoce = CmdVoce.ExecuteReader()
        ' Only the first returned row is read.
        If drVoce.HasRows Then
            drVoce.Read()
            MdFunction.Search_ComboBox(drVoce.Item("Etichetta").ToString, CmbEtichetta_C, True)
            MdFunction.Search_ComboBox(drVoce.Item("Assegnazione").ToString, CmbAssegnazione_C, True)
            MdFunction.Search_ComboBox(drVoce.Item("Pos_Proc").ToString, CmbPosizioneProc_C, True)
            ' Campo_Ricerca and Tipo_utilizzo are converted implicitly from the column value, so a
            ' null in either column makes the assignment throw.
            ChkRicerca_C.Checked = drVoce.Item("Campo_Ricerca")
            ' The stored number is used directly as a list position. This round-trips with
            ' CmdModifica_C_Click, which saves cmbUtilizza_C.SelectedIndex into the same column.
            cmbUtilizza_C.SelectedIndex = drVoce.Item("Tipo_utilizzo")
        End If
        drVoce.Close()
        drVoce = Nothing
    End Sub

#End Region

#Region "Risultato"

    ''' <summary>
    ''' Saves section A's controls into the row SelId_A, then clears the selection and reloads the
    ''' list. Every check below exits with a message before anything is written.
    ''' </summary>
    Private Sub CmdModifica_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdModifica_A.Click
        Dim sEtichetta As String
        Dim sCampoAss As String
        Dim bCampoRicerca As Boolean
        Dim bCampo_Speciale As Boolean
        Dim nTipoUtilizzo As Integer
        Dim sPosProc As String
        Dim nTipo_Campo_Speciale As Integer

        Dim sSql As String
        Dim CmdUpdate As OleDb.OleDbCommand

        If CmbEtichetta_A.SelectedIndex < 0 Then
            MsgBox("Selezionare Etichetta", MsgBoxStyle.Exclamation, "Inserimento")
            Exit Sub
        End If
        If CmbAssegnazione_A.SelectedIndex < 0 Then
            MsgBox("Selezionare Assegnazione", MsgBoxStyle.Exclamation, "Inserimento")
            Exit Sub
        End If
        ' A position is demanded only while the first assignment entry is selected, while the
        ' Select below keeps a position only when the assignment text is "Parte".
        If CmbAssegnazione_A.SelectedIndex = 0 Then
            If CmbPosizioneProc_A.SelectedIndex < 0 Then
                MsgBox("Selezionare Posizione Processuale", MsgBoxStyle.Exclamation, "Inserimento")
                Exit Sub
            End If
        End If

        ' The displayed texts are stored, not list positions, so the saved label and assignment
        ' are exactly what the combos show.
        sEtichetta = CmbEtichetta_A.Text
        sCampoAss = CmbAssegnazione_A.Text
        bCampoRicerca = ChkRicerca_A.Checked
        ' Usage is stored as its list position: picking the third entry saves 2.
        nTipoUtilizzo = cmbUtilizza_A.SelectedIndex

        ' Maps the assignment text to a special-field code: Parte 1, Scadenza 2,
        ' Riferimento/Sezione 3, Materia 4, Stato 5, anything else 0 with Campo_Speciale False.
        ' Only "Parte" keeps a position; every other branch writes an empty Pos_Proc, which clears
        ' any earlier value. IsParte later tests for code 1.
        Select Case sCampoAss
            Case "Parte"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 1
                sPosProc = CmbPosizioneProc_A.Text
            Case "Scadenza"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 2
                sPosProc = ""
            Case "Riferimento/Sezione"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 3
                sPosProc = ""
            Case "Materia"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 4
                sPosProc = ""
            Case "Stato"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 5
                sPosProc = ""
            Case Else
                bCampo_Speciale = False
                nTipo_Campo_Speciale = 0
                sPosProc = ""
        End Select

        ' OleDb binds the ? markers by position, not by name, so the AddWithValue calls below must
        ' stay in the same order as the columns in the SET list.
        sSql = "UPDATE ax_pw_parametri_dettagli Set Etichetta = ?, Campo_Speciale = ?, tipo_campo_speciale = ?, Campo_Ricerca = ?, Assegnazione = ?, Pos_Proc = ?, Tipo_utilizzo = ? WHERE Id = " & SelId_A

        CmdUpdate = New OleDbCommand(sSql, clsMain.CNALEX)
        ' Using disposes the command once the update ends, including when ExecuteNonQuery throws.
        Using CmdUpdate
            With CmdUpdate
                .CommandType = CommandType.Text
                .Parameters.AddWithValue("Etichetta", sEtichetta)
                .Parameters.AddWithValue("Campo_Speciale", bCampo_Speciale)
                .Parameters.AddWithValue("tipo_campo_speciale", nTipo_Campo_Speciale)
                .Parameters.AddWithValue("Campo_Ricerca", bCampoRicerca)
                .Parameters.AddWithValue("Assegnazione", sCampoAss)
                .Parameters.AddWithValue("Pos_Proc", sPosProc)
                .Parameters.AddWithValue("Tipo_utilizzo", nTipoUtilizzo)
                ' The affected row count is ignored, so an Id that matches no row changes nothing
                ' and shows no message.
                .ExecuteNonQuery()
            End With
        End Using

        ' -1 marks no selected row. Disabling edit and delete forces a new pick before the next
        ' edit, and Load_List_A then shows the saved values.
        SelId_A = -1
        CmdModifica_A.Enabled = False
        Cmd_Cancella_A.Enabled = False

        Call Load_List_A()

    End Sub
    ''' <summary>
    ''' Same steps as CmdModifica_A_Click, but on section B's controls and the row SelId_B.
    ''' </summary>
    Private Sub CmdModifica_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdModifica_B.Click
        Dim sEtichetta As String
        Dim sCampoAss As String
        Dim bCampoRicerca As Boolean
        Dim bCampo_Speciale As Boolean
        Dim nTipoUtilizzo As Integer
        Dim sPosProc As String
        Dim nTipo_Campo_Speciale As Integer
        Dim sSql As String
        Dim CmdUpdate As OleDb.OleDbCommand

        If CmbEtichetta_B.SelectedIndex < 0 Then
            MsgBox("Selezionare Etichetta", MsgBoxStyle.Exclamation, "Inserimento")
            Exit Sub
        End If
        If CmbAssegnazione_B.SelectedIndex < 0 Then
            MsgBox("Selezionare Assegnazione", MsgBoxStyle.Exclamation, "Inserimento")
            Exit Sub
        End If
        If CmbAssegnazione_B.SelectedIndex = 0 Then
            If CmbPosizioneProc_B.SelectedIndex < 0 Then
                MsgBox("Selezionare Posizione Processuale", MsgBoxStyle.Exclamation, "Inserimento")
                Exit Sub
            End If
        End If

        sEtichetta = CmbEtichetta_B.Text
        sCampoAss = CmbAssegnazione_B.Text
        bCampoRicerca = ChkRicerca_B.Checked
        nTipoUtilizzo = cmbUtilizza_B.SelectedIndex

        ' Codes must stay identical to section A's mapping, since IsParte reads
        ' tipo_campo_speciale without knowing which section wrote it.
        Select Case sCampoAss
            Case "Parte"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 1
                sPosProc = CmbPosizioneProc_B.Text
            Case "Scadenza"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 2
                sPosProc = ""
            Case "Riferimento/Sezione"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 3
                sPosProc = ""
            Case "Materia"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 4
                sPosProc = ""
            Case "Stato"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 5
                sPosProc = ""
            Case Else
                bCampo_Speciale = False
                nTipo_Campo_Speciale = 0
                sPosProc = ""
        End Select

        ' Parameter order below must match this SET list, as in section A.
        sSql = "UPDATE ax_pw_parametri_dettagli Set Etichetta = ?, Campo_Speciale = ?, tipo_campo_speciale = ?, Campo_Ricerca = ?, Assegnazione = ?, Pos_Proc = ?, Tipo_utilizzo = ? WHERE Id = " & SelId_B
        CmdUpdate = New OleDbCommand(sSql, clsMain.CNALEX)
        Using CmdUpdate
            With CmdUpdate
                .CommandType = CommandType.Text
                .Parameters.AddWithValue("Etichetta", sEtichetta)
                .Parameters.AddWithValue("Campo_Speciale", bCampo_Speciale)
                .Parameters.AddWithValue("tipo_campo_speciale", nTipo_Campo_Speciale)
                .Parameters.AddWithValue("Campo_Ricerca", bCampoRicerca)
                .Parameters.AddWithValue("Assegnazione", sCampoAss)
                .Parameters.AddWithValue("Pos_Proc", sPosProc)
                .Parameters.AddWithValue("Tipo_utilizzo", nTipoUtilizzo)
                .ExecuteNonQuery()
            End With
        End Using

        ' Resets the selection and buttons so the refreshed list starts without a selected row.
        SelId_B = -1
        CmdModifica_B.Enabled = False
        Cmd_Cancella_B.Enabled = False

        Call Load_List_B()

    End Sub
    ''' <summary>
    ''' Same steps as CmdModifica_A_Click for section C, whose controls Select_Combo_From_Id_C fills
    ''' from the row SelId_C.
    ''' </summary>
    Private Sub CmdModifica_C_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdModifica_C.Click
        Dim sEtichetta As String
        Dim sCampoAss As String
        Dim bCampoRicerca As Boolean
        Dim bCampo_Speciale As Boolean
        Dim nTipoUtilizzo As Integer
        Dim sPosProc As String
        Dim nTipo_Campo_Speciale As Integer

        Dim sSql As String
        Dim CmdUpdate As OleDb.OleDbCommand

        If CmbEtichetta_C.SelectedIndex < 0 Then
            MsgBox("Selezionare Etichetta", MsgBoxStyle.Exclamation, "Inserimento")
            Exit Sub
        End If
        If CmbAssegnazione_C.SelectedIndex < 0 Then
            MsgBox("Selezionare Assegnazione", MsgBoxStyle.Exclamation, "Inserimento")
            Exit Sub
        End If
        If CmbAssegnazione_C.SelectedIndex = 0 Then
            If CmbPosizioneProc_C.SelectedIndex < 0 Then
                MsgBox("Selezionare Posizione Processuale", MsgBoxStyle.Exclamation, "Inserimento")
                Exit Sub
            End If
        End If

        sEtichetta = CmbEtichetta_C.Text
        sCampoAss = CmbAssegnazione_C.Text
        bCampoRicerca = ChkRicerca_C.Checked
        nTipoUtilizzo = cmbUtilizza_C.SelectedIndex

        Select Case sCampoAss
            Case "Parte"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 1
                sPosProc = CmbPosizioneProc_C.Text
            Case "Scadenza"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 2
                sPosProc = ""
            Case "Riferimento/Sezione"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 3
                sPosProc = ""
            Case "Materia"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 4
                sPosProc = ""
            Case "Stato"
                bCampo_Speciale = True
                nTipo_Campo_Speciale = 5
                sPosProc = ""
            Case Else
                bCampo_Speciale = False
                nTipo_Campo_Speciale = 0
                sPosProc = ""
        End Select

        sSql = "UPDATE ax_pw_parametri_dettagli Set Etichetta = ?, Campo_Speciale = ?, tipo_campo_speciale = ?, Campo_Ricerca = ?, Assegnazione = ?, Pos_Proc = ?, Tipo_utilizzo = ? WHERE Id = " & SelId_C

        CmdUpdate = New OleDbCommand(sSql, clsMain.CNALEX)
        Using CmdUpdate
            With CmdUpdate
                .CommandType = CommandType.Text
                .Parameters.AddWithValue("Etichetta", sEtichetta)
                .Parameters.AddWithValue("Campo_Speciale", bCampo_Speciale)
                .Parameters.AddWithValue("tipo_campo_speciale", nTipo_Campo_Speciale)
                .Parameters.AddWithValue("Campo_Ricerca", bCampoRicerca)
                .Parameters.AddWithValue("Assegnazione", sCampoAss)
                .Parameters.AddWithValue("Pos_Proc", sPosProc)
                .Parameters.AddWithValue("Tipo_utilizzo", nTipoUtilizzo)
                .ExecuteNonQuery()
            End With
        End Using

        ' SelId_C is cleared after the write, so a second click without a new selection has no row
        ' to target.
        SelId_C = -1
        CmdModifica_C.Enabled = False
        Cmd_Cancella_C.Enabled = False

        Call Load_List_C()

    End Sub

#End Region

#Region "Open Pratica File"

    ''' <summary>
    ''' Order matters here. Mem_A, Mem_B and Mem_C fill LstMemory, Parti_Ver reads it, and only then
    ''' does Search_Pratiche run.
    ''' </summary>
    Private Sub MainOpenData()

        ' When OpenFile returns False, nothing is cleared and both lists keep their earlier
        ' contents.
        If OpenFile() = True Then
            gBoxParti.Visible = True

            ' Both lists are emptied first, because the Mem routines and Parti_Ver only append and
            ' would otherwise duplicate rows from an earlier file.
            LstMemory.Items.Clear()
            LstParti.Items.Clear()

            Call Mem_A()
            Call Mem_B()
            Call Mem_C()

            Call Parti_Ver()

            Call Search_Pratiche()
        End If

    End Sub

#End Region

#Region "Parti List"

    ''' <summary>
    ''' Walks LstMemory and, for each row whose Id belongs to a "Parte" entry, adds a LstParti row
    ''' holding its label and value. It issues one database query per memory row.
    ''' </summary>
    Private Sub Parti_Ver()
        Dim item As ListViewItem
        Dim nId As Long

        For Each item In LstMemory.Items
            ' Column 0 holds the Id that AddListMem wrote as text; it is converted back to a
            ' number here.
            nId = item.Text

            If IsParte(nId) Then
                ' Sub-items 1 and 3 are the label and value columns of AddListMem's layout. Type
                ' and description start as "0", meaning not yet assigned.
                AddListParti(item.SubItems(1).Text, item.SubItems(3).Text, "0", "0")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True only when a row with this Id exists and its tipo_campo_speciale equals 1. A
    ''' missing Id gives False.
    ''' </summary>
    Private Function IsParte(ByVal nId As Long) As Boolean
        Dim bRet As Boolean
        bRet = False

        Dim Cmd As OleDb.OleDbCommand
        Dim Dr As OleDb.OleDbDataReader = Nothing
        Dim sSql As String

        sSql = "SELECT * FROM ax_pw_parametri_dettagli WHERE Id = " & nId

        Cmd = New OleDbCommand(sSql, clsMain.CNALEX)
        Dr = Cmd.ExecuteReader()
        If Dr.HasRows = True Then
            Dr.Read()
            If Dr("tipo_campo_speciale") = 1 Then
                bRet = True
            End If
        End If
        Dr.Close()
        Dr = Nothing

        IsParte = bRet
    End Function

    ''' <summary>
    ''' Loads the selected party into the editor. The type and description columns are joined with "
    ''' - " to find the matching cmbParti entry, so a freshly added row searches for "0 - 0".
    ''' </summary>
    Private Sub LstParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstParti.Click
        Dim sRif As String

        If LstParti.Items.Count > 0 Then
            CmdUpdateParti.Enabled = True

            TxtDescrizioneParte.Text = LstParti.SelectedItems(0).SubItems(1).Text
            sRif = LstParti.SelectedItems(0).SubItems(2).Text & " - " & LstParti.SelectedItems(0).SubItems(3).Text
            MdFunction.Search_ComboBox(sRif, cmbParti, True)
        Else
            CmdUpdateParti.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Serves both the button and the menu item. The combo text is split on " - ", and only the
    ''' first two parts are used: "X - Ignora" gives type "X" and description "0".
    ''' </summary>
    Private Sub CmdUpdateParti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUpdateParti.Click, AssegnaToolStripMenuItem.Click
        Dim filtro As Object

        filtro = Split(cmbParti.Text, " - ")
        ' With no party row selected, or no "code - description" entry chosen, nothing is assigned.
        If LstParti.SelectedItems.Count = 0 Or UBound(filtro) < 1 Then Exit Sub
        ' Only one row may hold type "C". Parte_Cliente_Exist checks every row, including the
        ' selected one, so reassigning "C" to the row that already has it is refused as well.
        If filtro(0).ToString = "C" Then
            If Parte_Cliente_Exist() Then
                MsgBox("Attenzione assegnazione del cliente già eseguita, rettificare la posizione", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        ' "Ignora" is stored as "0", the same value Parti_Ver uses for an unassigned party.
        If filtro(1).ToString = "Ignora" Then
            filtro(1) = "0"
        End If
        ' The assignment changes only the list view; nothing here writes to the database.
        LstParti.SelectedItems(0).SubItems(2).Text = filtro(0).ToString
        LstParti.SelectedItems(0).SubItems(3).Text = filtro(1).ToString

        ' Only the button is disabled. The menu item sharing this handler stays enabled, and its
        ' guard above stops it when no row is selected.
        CmdUpdateParti.Enabled = False
        TxtDescrizioneParte.Text = ""

    End Sub

    ''' <summary>
    ''' Scans every LstParti row without stopping early and returns True if any type column equals
    ''' "C".
    ''' </summary>
    Private Function Parte_Cliente_Exist() As Boolean
        Dim bRisult As Boolean
        Dim LstItem As ListViewItem

        bRisult = False

        For Each LstItem In LstParti.Items
            If LstItem.SubItems(2).Text = "C" Then
                bRisult = True
            End If
        Next

        Parte_Cliente_Exist = bRisult
    End Function

#End Region

#Region "ListView"

    ''' <summary>
    ''' Fixes the LstMemory column layout: 0 Id, 1 label, 2 date, 3 value, 4 section, 5 usage.
    ''' Parti_Ver reads columns 1 and 3 by these positions, so reordering breaks the party list.
    ''' </summary>
    Private Sub AddListMem(ByVal nId As Long, ByVal sEtichetta As String, ByVal sDataD As String,
                           ByVal sValore As String, ByVal sSezione As String, ByVal nUtilizzo As Integer)
        Dim Lstitems As ListViewItem

        Lstitems = New ListViewItem(New String() {nId, sEtichetta, sDataD, sValore, sSezione, nUtilizzo, Nothing})
        LstMemory.Items.Add(Lstitems)
    End Sub

    ''' <summary>
    ''' Fixes the LstParti column layout: 0 label, 1 value, 2 party type, 3 description.
    ''' LstParti_Click and CmdUpdateParti_Click read and write columns 2 and 3.
    ''' </summary>
    Private Sub AddListParti(ByVal sEtichetta As String, ByVal sValore As String, ByVal sTipoParte As String, ByVal sDescParte As String)
        Dim Lstitems As ListViewItem

        Lstitems = New ListViewItem(New String() {sEtichetta, sValore, sTipoParte, sDescParte, Nothing})
        LstParti.Items.Add(Lstitems)
    End Sub

#End Region

#Region "Save Memory"

    ''' <summary>
    ''' Looks up the label with a bound parameter and returns the first matching row's Id, or 0 when
    ''' none matches. The Mem routines treat 0 as "label unknown".
    ''' </summary>
    Private Function SearchItem(ByVal sEtichetta) As Int64
        Dim CmdVoce As OleDb.OleDbCommand
        Dim drVoce As OleDb.OleDbDataReader = Nothing

        Dim nId As Int64
        Dim sSql As String

        nId = 0

        sSql = "SELECT * FROM ax_pw_parametri_dettagli WHERE Etichetta = ?"

        CmdVoce = New OleDbCommand(sSql, clsMain.CNALEX)
        CmdVoce.Parameters.AddWithValue("Etichetta", sEtichetta)
        drVoce = CmdVoce.ExecuteReader()
        If drVoce.HasRows Then
            drVoce.Read()
            nId = drVoce.Item("Id")
        End If
        drVoce.Close()
        drVoce = Nothing

        SearchItem = nId
    End Function

    ''' <summary>
    ''' Runs the same lookup as SearchItem and returns Tipo_utilizzo, or 0 when the label is
    ''' missing. A stored 0 and a missing label look the same to the caller.
    ''' </summary>
    Private Function SearchUtilizzoItem(ByVal sEtichetta) As Int64
        Dim CmdVoce As OleDb.OleDbCommand
        Dim drVoce As OleDb.OleDbDataReader = Nothing

        Dim nUtilizzo As Int64
        Dim sSql As String

        nUtilizzo = 0

        sSql = "SELECT * FROM ax_pw_parametri_dettagli WHERE Etichetta = ?"

        CmdVoce = New OleDbCommand(sSql, clsMain.CNALEX)
        CmdVoce.Parameters.AddWithValue("Etichetta", sEtichetta)
        drVoce = CmdVoce.ExecuteReader()
        If drVoce.HasRows Then
            drVoce.Read()
            nUtilizzo = drVoce.Item("Tipo_utilizzo")
        End If
        drVoce.Close()
        drVoce = Nothing

        SearchUtilizzoItem = nUtilizzo
    End Function

    ''' <summary>
    ''' Parses sTestoA into LstMemory as section 1. Each line is split at colons; the part before
    ''' the first colon is the label and the next part is the value. Lines whose label is not in the
    ''' table are dropped.
    ''' </summary>
    Private Sub Mem_A()
        Dim nPos As Integer
        Dim sLine
        Dim nId As Int64
        Dim nUtilizzo As Integer
        Dim vTmp
        Dim sEtichetta As String
        Dim sData As String
        Dim sValore As String

        ' For Each takes this array once, so reassigning vTmp inside the loop to the line's parts
        ' does not disturb the iteration over lines.
        vTmp = Split(sTestoA, vbCrLf)
        For Each sLine In vTmp
            ' Lines that are empty after CleanFromChr and Trim are skipped.
            If Len(Trim(MdFunction.CleanFromChr(sLine.ToString))) > 0 Then
                vTmp = Split(sLine, ":")
                nId = 0

                sEtichetta = vTmp(0).ToString
                sEtichetta = Trim(MdFunction.CleanFromChr(sEtichetta))

                ' A label that parses as a date goes into the date column, and the row is looked
                ' up under the fixed label "Scadenza/Termine" instead.
                If IsDate(sEtichetta) Then
                    sData = sEtichetta
                    sEtichetta = "Scadenza/Termine"
                Else
                    sData = ""
                End If


                ' The Try also covers the database lookups, so an error from SearchItem or
                ' SearchUtilizzoItem drops just this line, and the loop goes on with the next one.
                Try
                    ' A non-empty line without a colon has no vTmp(1), and the Catch below skips it.
                    ' Only the text between the first and second colon is kept, so "Udienza: ore
                    ' 10:30" yields the value "ore 10".
                    sValore = vTmp(1).ToString
                    sValore = Trim(MdFunction.CleanFromChr(sValore))

                    ' InStr is 1-based and Substring 0-based, so nPos - 1 keeps everything before
                    ' the phrase. For "ABC rappresentato/a da X", nPos is 5 and the value becomes
                    ' "ABC ", keeping the space because Trim ran earlier.
                    nPos = InStr(1, sValore, "rappresentato/a")
                    If nPos > 0 Then
                        sValore = sValore.Substring(0, nPos - 1)
                    End If

                    ' A line that starts with a colon leaves an empty label and is skipped.
                    If sEtichetta.Length > 0 Then
                        nId = SearchItem(sEtichetta)
                        If nId > 0 Then
                            nUtilizzo = SearchUtilizzoItem(sEtichetta)
                            ' The 1 fills column 4 and marks the row as coming from sTestoA.
                            AddListMem(nId, sEtichetta, sData, sValore, 1, nUtilizzo)
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same as Mem_A for sTestoB as section 2.
    ''' </summary>
    Private Sub Mem_B()
        Dim nPos As Integer
        Dim sLine
        Dim nId As Int64
        Dim nUtilizzo As Integer
        Dim vTmp
        Dim sEtichetta As String
        Dim sData As String
        Dim sValore As String

        ' Reads sTestoB with the same line format as sTestoA.
        vTmp = Split(sTestoB, vbCrLf)
        For Each sLine In vTmp
            If Len(Trim(MdFunction.CleanFromChr(sLine.ToString))) > 0 Then
                vTmp = Split(sLine, ":")
                nId = 0

                sEtichetta = vTmp(0).ToString
                sEtichetta = Trim(MdFunction.CleanFromChr(sEtichetta))

                If IsDate(sEtichetta) Then
                    sData = sEtichetta
                    sEtichetta = "Scadenza/Termine"
                Else
                    sData = ""
                End If

                ' The Try likewise covers the lookups, so any error skips only this line.
                Try
                    sValore = vTmp(1).ToString

                    sValore = Trim(MdFunction.CleanFromChr(sValore))
                    nPos = InStr(1, sValore, "rappresentato/a")
                    If nPos > 0 Then
                        sValore = sValore.Substring(0, nPos - 1)
                    End If

                    If sEtichetta.Length > 0 Then
                        nId = SearchItem(sEtichetta)
                        If nId > 0 Then
                            nUtilizzo = SearchUtilizzoItem(sEtichetta)
                            ' The 2 tags rows from sTestoB in column 4.
                            AddListMem(nId, sEtichetta, sData, sValore, 2, nUtilizzo)
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same as Mem_A for sTestoC as section 3.
    ''' </summary>
    Private Sub Mem_C()
        Dim nPos As Integer
        Dim sLine
        Dim nId As Int64
        Dim nUtilizzo As Integer
        Dim vTmp
        Dim sEtichetta As String
        Dim sData As String
        Dim sValore As String

        ' Reads sTestoC with the same line format as sTestoA.
        vTmp = Split(sTestoC, vbCrLf)
        For Each sLine In vTmp
            If Len(Trim(MdFunction.CleanFromChr(sLine.ToString))) > 0 Then
                vTmp = Split(sLine, ":")
                nId = 0

                sEtichetta = vTmp(0).ToString
                sEtichetta = Trim(MdFunction.CleanFromChr(sEtichetta))

                If IsDate(sEtichetta) Then
                    sData = sEtichetta
                    sEtichetta = "Scadenza/Termine"
                Else
                    sData = ""
                End If

                ' The Try likewise covers the lookups, so any error skips only this line.
                Try
                    sValore = vTmp(1).ToString

                    sValore = Trim(MdFunction.CleanFromChr(sValore))
                    nPos = InStr(1, sValore, "rappresentato/a")
                    If nPos > 0 Then
                        sValore = sValore.Substring(0, nPos - 1)
                    End If

                    If sEtichetta.Length > 0 Then
                        nId = SearchItem(sEtichetta)
                        If nId > 0 Then
                            nUtilizzo = SearchUtilizzoItem(sEtichetta)
                            ' The 3 tags rows from sTestoC in column 4.
                            AddListMem(nId, sEtichetta, sData, sValore, 3, nUtilizzo)
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub


#End Region

End Class

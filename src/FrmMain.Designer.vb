Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.TabMain = New System.Windows.Forms.TabControl
        Me.Tb_Agg = New System.Windows.Forms.TabPage
        Me.TabAcq = New System.Windows.Forms.TabControl
        Me.TbAcq = New System.Windows.Forms.TabPage
        Me.txtNomeFile = New System.Windows.Forms.TextBox
        Me.lblNomeFile = New System.Windows.Forms.Label
        Me.lstCartelle = New System.Windows.Forms.ListBox
        Me.lblIstruzioni = New System.Windows.Forms.Label
        Me.RdbtTipoScelta_1 = New System.Windows.Forms.RadioButton
        Me.RdbtTipoScelta_2 = New System.Windows.Forms.RadioButton
        Me.PnlNuovo = New System.Windows.Forms.Panel
        Me.CmbTitolare = New System.Windows.Forms.ComboBox
        Me.CmbResponsabile = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.CmbSezione = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.LblSezione = New System.Windows.Forms.Label
        Me.PnlRicerca = New System.Windows.Forms.Panel
        Me.CmdSearch = New System.Windows.Forms.Button
        Me.TxtSearch = New System.Windows.Forms.TextBox
        Me.CmbCerca = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.LstPratiche = New System.Windows.Forms.ListView
        Me.ColumnHeader23 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader24 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader25 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader26 = New System.Windows.Forms.ColumnHeader
        Me.TbParti = New System.Windows.Forms.TabPage
        Me.gBoxParti = New System.Windows.Forms.GroupBox
        Me.CmdMemorizza = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.TxtDescrizioneParte = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmbParti = New System.Windows.Forms.ComboBox
        Me.CmdUpdateParti = New System.Windows.Forms.Button
        Me.LstParti = New System.Windows.Forms.ListView
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txtFilePW = New System.Windows.Forms.TextBox
        Me.LstMemory = New System.Windows.Forms.ListView
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader
        Me.Tb_Imp = New System.Windows.Forms.TabPage
        Me.CmdSalvaImp = New System.Windows.Forms.Button
        Me.TbImpo = New System.Windows.Forms.TabControl
        Me.TbPgA = New System.Windows.Forms.TabPage
        Me.Label24 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Box_A = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbUtilizza_A = New System.Windows.Forms.ComboBox
        Me.CmdNuovo_A = New System.Windows.Forms.Button
        Me.ChkRicerca_A = New System.Windows.Forms.CheckBox
        Me.CmbPosizioneProc_A = New System.Windows.Forms.ComboBox
        Me.CmdModifica_A = New System.Windows.Forms.Button
        Me.CmbAssegnazione_A = New System.Windows.Forms.ComboBox
        Me.Cmd_Cancella_A = New System.Windows.Forms.Button
        Me.CmbEtichetta_A = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Lst_A = New System.Windows.Forms.ListView
        Me.a = New System.Windows.Forms.ColumnHeader
        Me.b = New System.Windows.Forms.ColumnHeader
        Me.c = New System.Windows.Forms.ColumnHeader
        Me.d = New System.Windows.Forms.ColumnHeader
        Me.e = New System.Windows.Forms.ColumnHeader
        Me.TxtSezA = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TbPgB = New System.Windows.Forms.TabPage
        Me.Label25 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbUtilizza_B = New System.Windows.Forms.ComboBox
        Me.Lst_B = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.CmdNuovo_B = New System.Windows.Forms.Button
        Me.ChkRicerca_B = New System.Windows.Forms.CheckBox
        Me.CmbPosizioneProc_B = New System.Windows.Forms.ComboBox
        Me.CmdModifica_B = New System.Windows.Forms.Button
        Me.CmbAssegnazione_B = New System.Windows.Forms.ComboBox
        Me.CmbEtichetta_B = New System.Windows.Forms.ComboBox
        Me.Cmd_Cancella_B = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.TxtSezB = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TbPgC = New System.Windows.Forms.TabPage
        Me.Label26 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbUtilizza_C = New System.Windows.Forms.ComboBox
        Me.Lst_C = New System.Windows.Forms.ListView
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.CmdNuovo_C = New System.Windows.Forms.Button
        Me.CmdModifica_C = New System.Windows.Forms.Button
        Me.Cmd_Cancella_C = New System.Windows.Forms.Button
        Me.ChkRicerca_C = New System.Windows.Forms.CheckBox
        Me.CmbPosizioneProc_C = New System.Windows.Forms.ComboBox
        Me.CmbAssegnazione_C = New System.Windows.Forms.ComboBox
        Me.CmbEtichetta_C = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.TxtSezC = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmdEsci = New System.Windows.Forms.Button
        Me.Dlg = New System.Windows.Forms.OpenFileDialog
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EsciToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ModificaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TrovaPraticaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.AssegnaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GuidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VisualizzaGuidaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InfoEVersioneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpdeskSelreliaProToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdAddFileSelreliaPro = New System.Windows.Forms.Button
        Me.txtGiorniPreAvviso = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TabMain.SuspendLayout()
        Me.Tb_Agg.SuspendLayout()
        Me.TabAcq.SuspendLayout()
        Me.TbAcq.SuspendLayout()
        Me.PnlNuovo.SuspendLayout()
        Me.PnlRicerca.SuspendLayout()
        Me.TbParti.SuspendLayout()
        Me.gBoxParti.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Tb_Imp.SuspendLayout()
        Me.TbImpo.SuspendLayout()
        Me.TbPgA.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Box_A.SuspendLayout()
        Me.TbPgB.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TbPgC.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabMain
        '
        Me.TabMain.Controls.Add(Me.Tb_Agg)
        Me.TabMain.Controls.Add(Me.Tb_Imp)
        Me.TabMain.Location = New System.Drawing.Point(12, 27)
        Me.TabMain.Name = "TabMain"
        Me.TabMain.SelectedIndex = 0
        Me.TabMain.Size = New System.Drawing.Size(604, 482)
        Me.TabMain.TabIndex = 0
        '
        'Tb_Agg
        '
        Me.Tb_Agg.Controls.Add(Me.TabAcq)
        Me.Tb_Agg.Location = New System.Drawing.Point(4, 22)
        Me.Tb_Agg.Name = "Tb_Agg"
        Me.Tb_Agg.Padding = New System.Windows.Forms.Padding(3)
        Me.Tb_Agg.Size = New System.Drawing.Size(596, 456)
        Me.Tb_Agg.TabIndex = 0
        Me.Tb_Agg.Text = "Pratica da Aggiornare"
        Me.Tb_Agg.UseVisualStyleBackColor = True
        '
        'TabAcq
        '
        Me.TabAcq.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabAcq.Controls.Add(Me.TbAcq)
        Me.TabAcq.Controls.Add(Me.TbParti)
        Me.TabAcq.Controls.Add(Me.TabPage1)
        Me.TabAcq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabAcq.Location = New System.Drawing.Point(6, 6)
        Me.TabAcq.Multiline = True
        Me.TabAcq.Name = "TabAcq"
        Me.TabAcq.SelectedIndex = 0
        Me.TabAcq.Size = New System.Drawing.Size(584, 444)
        Me.TabAcq.TabIndex = 1
        '
        'TbAcq
        '
        Me.TbAcq.Controls.Add(Me.txtNomeFile)
        Me.TbAcq.Controls.Add(Me.lblNomeFile)
        Me.TbAcq.Controls.Add(Me.lstCartelle)
        Me.TbAcq.Controls.Add(Me.lblIstruzioni)
        Me.TbAcq.Controls.Add(Me.RdbtTipoScelta_1)
        Me.TbAcq.Controls.Add(Me.RdbtTipoScelta_2)
        Me.TbAcq.Controls.Add(Me.PnlNuovo)
        Me.TbAcq.Controls.Add(Me.PnlRicerca)
        Me.TbAcq.Location = New System.Drawing.Point(4, 4)
        Me.TbAcq.Name = "TbAcq"
        Me.TbAcq.Padding = New System.Windows.Forms.Padding(3)
        Me.TbAcq.Size = New System.Drawing.Size(576, 418)
        Me.TbAcq.TabIndex = 0
        Me.TbAcq.Text = "1 - Seleziona La Pratica"
        Me.TbAcq.UseVisualStyleBackColor = True
        '
        'txtNomeFile
        '
        Me.txtNomeFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeFile.Location = New System.Drawing.Point(128, 14)
        Me.txtNomeFile.Name = "txtNomeFile"
        Me.txtNomeFile.Size = New System.Drawing.Size(430, 22)
        Me.txtNomeFile.TabIndex = 57
        Me.txtNomeFile.Visible = False
        '
        'lblNomeFile
        '
        Me.lblNomeFile.AutoSize = True
        Me.lblNomeFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeFile.Location = New System.Drawing.Point(15, 17)
        Me.lblNomeFile.Name = "lblNomeFile"
        Me.lblNomeFile.Size = New System.Drawing.Size(114, 16)
        Me.lblNomeFile.TabIndex = 56
        Me.lblNomeFile.Text = "File da archiviare:"
        Me.lblNomeFile.Visible = False
        '
        'lstCartelle
        '
        Me.lstCartelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCartelle.FormattingEnabled = True
        Me.lstCartelle.ItemHeight = 16
        Me.lstCartelle.Location = New System.Drawing.Point(18, 305)
        Me.lstCartelle.Name = "lstCartelle"
        Me.lstCartelle.Size = New System.Drawing.Size(540, 68)
        Me.lstCartelle.TabIndex = 55
        Me.lstCartelle.Visible = False
        '
        'lblIstruzioni
        '
        Me.lblIstruzioni.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIstruzioni.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblIstruzioni.Location = New System.Drawing.Point(18, 279)
        Me.lblIstruzioni.Name = "lblIstruzioni"
        Me.lblIstruzioni.Size = New System.Drawing.Size(540, 23)
        Me.lblIstruzioni.TabIndex = 54
        Me.lblIstruzioni.Text = "--------- OPPURE --------- "
        Me.lblIstruzioni.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RdbtTipoScelta_1
        '
        Me.RdbtTipoScelta_1.AutoSize = True
        Me.RdbtTipoScelta_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdbtTipoScelta_1.ForeColor = System.Drawing.Color.Firebrick
        Me.RdbtTipoScelta_1.Location = New System.Drawing.Point(30, 308)
        Me.RdbtTipoScelta_1.Name = "RdbtTipoScelta_1"
        Me.RdbtTipoScelta_1.Size = New System.Drawing.Size(336, 20)
        Me.RdbtTipoScelta_1.TabIndex = 53
        Me.RdbtTipoScelta_1.Text = "Crea Pratica &Nuova Secondo i Seguenti Dati:"
        Me.RdbtTipoScelta_1.UseVisualStyleBackColor = True
        '
        'RdbtTipoScelta_2
        '
        Me.RdbtTipoScelta_2.AutoSize = True
        Me.RdbtTipoScelta_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RdbtTipoScelta_2.ForeColor = System.Drawing.Color.DarkGreen
        Me.RdbtTipoScelta_2.Location = New System.Drawing.Point(30, 15)
        Me.RdbtTipoScelta_2.Name = "RdbtTipoScelta_2"
        Me.RdbtTipoScelta_2.Size = New System.Drawing.Size(409, 20)
        Me.RdbtTipoScelta_2.TabIndex = 52
        Me.RdbtTipoScelta_2.Text = "Aggiorna la Pratica &Selezionata  dal  Seguente Elenco: "
        Me.RdbtTipoScelta_2.UseVisualStyleBackColor = True
        '
        'PnlNuovo
        '
        Me.PnlNuovo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlNuovo.Controls.Add(Me.CmbTitolare)
        Me.PnlNuovo.Controls.Add(Me.CmbResponsabile)
        Me.PnlNuovo.Controls.Add(Me.Label23)
        Me.PnlNuovo.Controls.Add(Me.CmbSezione)
        Me.PnlNuovo.Controls.Add(Me.Label22)
        Me.PnlNuovo.Controls.Add(Me.Label21)
        Me.PnlNuovo.Controls.Add(Me.LblSezione)
        Me.PnlNuovo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PnlNuovo.Location = New System.Drawing.Point(18, 334)
        Me.PnlNuovo.Name = "PnlNuovo"
        Me.PnlNuovo.Size = New System.Drawing.Size(540, 69)
        Me.PnlNuovo.TabIndex = 51
        '
        'CmbTitolare
        '
        Me.CmbTitolare.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTitolare.FormattingEnabled = True
        Me.CmbTitolare.Location = New System.Drawing.Point(361, 30)
        Me.CmbTitolare.Name = "CmbTitolare"
        Me.CmbTitolare.Size = New System.Drawing.Size(160, 21)
        Me.CmbTitolare.TabIndex = 56
        '
        'CmbResponsabile
        '
        Me.CmbResponsabile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbResponsabile.FormattingEnabled = True
        Me.CmbResponsabile.Location = New System.Drawing.Point(184, 30)
        Me.CmbResponsabile.Name = "CmbResponsabile"
        Me.CmbResponsabile.Size = New System.Drawing.Size(160, 21)
        Me.CmbResponsabile.TabIndex = 55
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(650, 43)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(84, 13)
        Me.Label23.TabIndex = 53
        Me.Label23.Text = "Titolare Pratica :"
        '
        'CmbSezione
        '
        Me.CmbSezione.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSezione.FormattingEnabled = True
        Me.CmbSezione.Location = New System.Drawing.Point(11, 30)
        Me.CmbSezione.Name = "CmbSezione"
        Me.CmbSezione.Size = New System.Drawing.Size(160, 21)
        Me.CmbSezione.TabIndex = 54
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(358, 14)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(84, 13)
        Me.Label22.TabIndex = 53
        Me.Label22.Text = "Titolare Pratica :"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(181, 14)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(113, 13)
        Me.Label21.TabIndex = 52
        Me.Label21.Text = "Responsabile Pratica :"
        '
        'LblSezione
        '
        Me.LblSezione.AutoSize = True
        Me.LblSezione.Location = New System.Drawing.Point(8, 14)
        Me.LblSezione.Name = "LblSezione"
        Me.LblSezione.Size = New System.Drawing.Size(74, 13)
        Me.LblSezione.TabIndex = 51
        Me.LblSezione.Text = "Studio / Filiale"
        '
        'PnlRicerca
        '
        Me.PnlRicerca.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnlRicerca.Controls.Add(Me.CmdSearch)
        Me.PnlRicerca.Controls.Add(Me.TxtSearch)
        Me.PnlRicerca.Controls.Add(Me.CmbCerca)
        Me.PnlRicerca.Controls.Add(Me.Label19)
        Me.PnlRicerca.Controls.Add(Me.Label18)
        Me.PnlRicerca.Controls.Add(Me.LstPratiche)
        Me.PnlRicerca.Location = New System.Drawing.Point(18, 41)
        Me.PnlRicerca.Name = "PnlRicerca"
        Me.PnlRicerca.Size = New System.Drawing.Size(540, 231)
        Me.PnlRicerca.TabIndex = 50
        '
        'CmdSearch
        '
        Me.CmdSearch.Location = New System.Drawing.Point(419, 34)
        Me.CmdSearch.Name = "CmdSearch"
        Me.CmdSearch.Size = New System.Drawing.Size(102, 30)
        Me.CmdSearch.TabIndex = 55
        Me.CmdSearch.Text = "&Trova Pratiche"
        Me.CmdSearch.UseVisualStyleBackColor = True
        '
        'TxtSearch
        '
        Me.TxtSearch.Location = New System.Drawing.Point(91, 40)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(291, 20)
        Me.TxtSearch.TabIndex = 53
        '
        'CmbCerca
        '
        Me.CmbCerca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCerca.FormattingEnabled = True
        Me.CmbCerca.Location = New System.Drawing.Point(91, 13)
        Me.CmbCerca.Name = "CmbCerca"
        Me.CmbCerca.Size = New System.Drawing.Size(291, 21)
        Me.CmbCerca.TabIndex = 52
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(8, 43)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(76, 13)
        Me.Label19.TabIndex = 51
        Me.Label19.Text = "Che contiene :"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(8, 13)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(52, 13)
        Me.Label18.TabIndex = 50
        Me.Label18.Text = "Cerca in :"
        '
        'LstPratiche
        '
        Me.LstPratiche.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26})
        Me.LstPratiche.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstPratiche.FullRowSelect = True
        Me.LstPratiche.GridLines = True
        Me.LstPratiche.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LstPratiche.HideSelection = False
        Me.LstPratiche.Location = New System.Drawing.Point(11, 80)
        Me.LstPratiche.MultiSelect = False
        Me.LstPratiche.Name = "LstPratiche"
        Me.LstPratiche.Size = New System.Drawing.Size(510, 135)
        Me.LstPratiche.TabIndex = 49
        Me.LstPratiche.TileSize = New System.Drawing.Size(10, 10)
        Me.LstPratiche.UseCompatibleStateImageBehavior = False
        Me.LstPratiche.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "Id"
        Me.ColumnHeader23.Width = 0
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Codice Pratica"
        Me.ColumnHeader24.Width = 105
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Oggetto"
        Me.ColumnHeader25.Width = 224
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "Cliente"
        Me.ColumnHeader26.Width = 156
        '
        'TbParti
        '
        Me.TbParti.Controls.Add(Me.gBoxParti)
        Me.TbParti.Location = New System.Drawing.Point(4, 4)
        Me.TbParti.Name = "TbParti"
        Me.TbParti.Padding = New System.Windows.Forms.Padding(3)
        Me.TbParti.Size = New System.Drawing.Size(576, 418)
        Me.TbParti.TabIndex = 1
        Me.TbParti.Text = "2-  Assegna Le Parti e Aggiorna"
        Me.TbParti.UseVisualStyleBackColor = True
        '
        'gBoxParti
        '
        Me.gBoxParti.Controls.Add(Me.CmdMemorizza)
        Me.gBoxParti.Controls.Add(Me.Label20)
        Me.gBoxParti.Controls.Add(Me.TxtDescrizioneParte)
        Me.gBoxParti.Controls.Add(Me.Label17)
        Me.gBoxParti.Controls.Add(Me.Label16)
        Me.gBoxParti.Controls.Add(Me.cmbParti)
        Me.gBoxParti.Controls.Add(Me.CmdUpdateParti)
        Me.gBoxParti.Controls.Add(Me.LstParti)
        Me.gBoxParti.Location = New System.Drawing.Point(6, 6)
        Me.gBoxParti.Name = "gBoxParti"
        Me.gBoxParti.Size = New System.Drawing.Size(564, 406)
        Me.gBoxParti.TabIndex = 1
        Me.gBoxParti.TabStop = False
        Me.gBoxParti.Text = "Assegnazione Parti: "
        '
        'CmdMemorizza
        '
        Me.CmdMemorizza.Enabled = False
        Me.CmdMemorizza.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdMemorizza.Location = New System.Drawing.Point(144, 370)
        Me.CmdMemorizza.Name = "CmdMemorizza"
        Me.CmdMemorizza.Size = New System.Drawing.Size(222, 30)
        Me.CmdMemorizza.TabIndex = 54
        Me.CmdMemorizza.Text = "&Fine - Aggiorna in SelreliaPro"
        Me.CmdMemorizza.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Location = New System.Drawing.Point(16, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.Padding = New System.Windows.Forms.Padding(1)
        Me.Label20.Size = New System.Drawing.Size(533, 93)
        Me.Label20.TabIndex = 53
        Me.Label20.Text = resources.GetString("Label20.Text")
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtDescrizioneParte
        '
        Me.TxtDescrizioneParte.Enabled = False
        Me.TxtDescrizioneParte.Location = New System.Drawing.Point(144, 281)
        Me.TxtDescrizioneParte.Name = "TxtDescrizioneParte"
        Me.TxtDescrizioneParte.Size = New System.Drawing.Size(405, 20)
        Me.TxtDescrizioneParte.TabIndex = 52
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(13, 310)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(112, 13)
        Me.Label17.TabIndex = 50
        Me.Label17.Text = "Corrisponde alla parte:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(13, 284)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(79, 13)
        Me.Label16.TabIndex = 49
        Me.Label16.Text = "Nome ricavato:"
        '
        'cmbParti
        '
        Me.cmbParti.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbParti.FormattingEnabled = True
        Me.cmbParti.Location = New System.Drawing.Point(144, 307)
        Me.cmbParti.Name = "cmbParti"
        Me.cmbParti.Size = New System.Drawing.Size(405, 21)
        Me.cmbParti.TabIndex = 48
        '
        'CmdUpdateParti
        '
        Me.CmdUpdateParti.Enabled = False
        Me.CmdUpdateParti.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdUpdateParti.Location = New System.Drawing.Point(144, 334)
        Me.CmdUpdateParti.Name = "CmdUpdateParti"
        Me.CmdUpdateParti.Size = New System.Drawing.Size(222, 30)
        Me.CmdUpdateParti.TabIndex = 47
        Me.CmdUpdateParti.Text = "Assegna "
        Me.CmdUpdateParti.UseVisualStyleBackColor = True
        '
        'LstParti
        '
        Me.LstParti.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader9})
        Me.LstParti.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LstParti.FullRowSelect = True
        Me.LstParti.GridLines = True
        Me.LstParti.HideSelection = False
        Me.LstParti.Location = New System.Drawing.Point(16, 124)
        Me.LstParti.MultiSelect = False
        Me.LstParti.Name = "LstParti"
        Me.LstParti.Size = New System.Drawing.Size(533, 151)
        Me.LstParti.TabIndex = 35
        Me.LstParti.UseCompatibleStateImageBehavior = False
        Me.LstParti.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Posizione Ricavata"
        Me.ColumnHeader13.Width = 156
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Denominazione"
        Me.ColumnHeader14.Width = 166
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Tipo Parte"
        Me.ColumnHeader15.Width = 0
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "In SelreliaPro Corrisponde a"
        Me.ColumnHeader9.Width = 205
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtFilePW)
        Me.TabPage1.Controls.Add(Me.LstMemory)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(576, 418)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "Consulta i Dati Acquisiti"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtFilePW
        '
        Me.txtFilePW.Location = New System.Drawing.Point(7, 7)
        Me.txtFilePW.Multiline = True
        Me.txtFilePW.Name = "txtFilePW"
        Me.txtFilePW.ReadOnly = True
        Me.txtFilePW.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFilePW.Size = New System.Drawing.Size(560, 405)
        Me.txtFilePW.TabIndex = 38
        '
        'LstMemory
        '
        Me.LstMemory.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader11, Me.ColumnHeader19, Me.ColumnHeader10, Me.ColumnHeader20})
        Me.LstMemory.FullRowSelect = True
        Me.LstMemory.GridLines = True
        Me.LstMemory.HideSelection = False
        Me.LstMemory.Location = New System.Drawing.Point(21, 388)
        Me.LstMemory.MultiSelect = False
        Me.LstMemory.Name = "LstMemory"
        Me.LstMemory.Size = New System.Drawing.Size(534, 12)
        Me.LstMemory.TabIndex = 37
        Me.LstMemory.UseCompatibleStateImageBehavior = False
        Me.LstMemory.View = System.Windows.Forms.View.Details
        Me.LstMemory.Visible = False
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Etichetta"
        Me.ColumnHeader17.Width = 145
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Dati Ricavati"
        Me.ColumnHeader18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader18.Width = 240
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Data"
        Me.ColumnHeader11.Width = 140
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Id Parametro"
        Me.ColumnHeader19.Width = 0
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "IdSezione"
        Me.ColumnHeader10.Width = 0
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Tipo_Utilizzo"
        Me.ColumnHeader20.Width = 0
        '
        'Tb_Imp
        '
        Me.Tb_Imp.Controls.Add(Me.Label27)
        Me.Tb_Imp.Controls.Add(Me.txtGiorniPreAvviso)
        Me.Tb_Imp.Controls.Add(Me.CmdSalvaImp)
        Me.Tb_Imp.Controls.Add(Me.TbImpo)
        Me.Tb_Imp.Location = New System.Drawing.Point(4, 22)
        Me.Tb_Imp.Name = "Tb_Imp"
        Me.Tb_Imp.Padding = New System.Windows.Forms.Padding(3)
        Me.Tb_Imp.Size = New System.Drawing.Size(596, 456)
        Me.Tb_Imp.TabIndex = 1
        Me.Tb_Imp.Text = "Configurazione Collegamento Dati"
        Me.Tb_Imp.UseVisualStyleBackColor = True
        '
        'CmdSalvaImp
        '
        Me.CmdSalvaImp.Location = New System.Drawing.Point(456, 427)
        Me.CmdSalvaImp.Name = "CmdSalvaImp"
        Me.CmdSalvaImp.Size = New System.Drawing.Size(121, 23)
        Me.CmdSalvaImp.TabIndex = 3
        Me.CmdSalvaImp.Text = "&Salva Impostazioni"
        Me.CmdSalvaImp.UseVisualStyleBackColor = True
        '
        'TbImpo
        '
        Me.TbImpo.Controls.Add(Me.TbPgA)
        Me.TbImpo.Controls.Add(Me.TbPgB)
        Me.TbImpo.Controls.Add(Me.TbPgC)
        Me.TbImpo.Location = New System.Drawing.Point(9, 6)
        Me.TbImpo.Name = "TbImpo"
        Me.TbImpo.SelectedIndex = 0
        Me.TbImpo.Size = New System.Drawing.Size(584, 415)
        Me.TbImpo.TabIndex = 1
        '
        'TbPgA
        '
        Me.TbPgA.Controls.Add(Me.Label24)
        Me.TbPgA.Controls.Add(Me.PictureBox1)
        Me.TbPgA.Controls.Add(Me.Box_A)
        Me.TbPgA.Controls.Add(Me.TxtSezA)
        Me.TbPgA.Controls.Add(Me.Label1)
        Me.TbPgA.Location = New System.Drawing.Point(4, 22)
        Me.TbPgA.Name = "TbPgA"
        Me.TbPgA.Padding = New System.Windows.Forms.Padding(3)
        Me.TbPgA.Size = New System.Drawing.Size(576, 389)
        Me.TbPgA.TabIndex = 0
        Me.TbPgA.Text = "Zona Testo A"
        Me.TbPgA.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(6, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(431, 60)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = resources.GetString("Label24.Text")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.A
        Me.PictureBox1.Location = New System.Drawing.Point(443, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(124, 89)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'Box_A
        '
        Me.Box_A.Controls.Add(Me.Label6)
        Me.Box_A.Controls.Add(Me.cmbUtilizza_A)
        Me.Box_A.Controls.Add(Me.CmdNuovo_A)
        Me.Box_A.Controls.Add(Me.ChkRicerca_A)
        Me.Box_A.Controls.Add(Me.CmbPosizioneProc_A)
        Me.Box_A.Controls.Add(Me.CmdModifica_A)
        Me.Box_A.Controls.Add(Me.CmbAssegnazione_A)
        Me.Box_A.Controls.Add(Me.Cmd_Cancella_A)
        Me.Box_A.Controls.Add(Me.CmbEtichetta_A)
        Me.Box_A.Controls.Add(Me.Label7)
        Me.Box_A.Controls.Add(Me.Label5)
        Me.Box_A.Controls.Add(Me.Label4)
        Me.Box_A.Controls.Add(Me.Lst_A)
        Me.Box_A.Location = New System.Drawing.Point(3, 101)
        Me.Box_A.Name = "Box_A"
        Me.Box_A.Size = New System.Drawing.Size(570, 275)
        Me.Box_A.TabIndex = 5
        Me.Box_A.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 218)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 13)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Utilizza in fase di:"
        '
        'cmbUtilizza_A
        '
        Me.cmbUtilizza_A.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUtilizza_A.FormattingEnabled = True
        Me.cmbUtilizza_A.Location = New System.Drawing.Point(148, 215)
        Me.cmbUtilizza_A.Name = "cmbUtilizza_A"
        Me.cmbUtilizza_A.Size = New System.Drawing.Size(224, 21)
        Me.cmbUtilizza_A.TabIndex = 49
        '
        'CmdNuovo_A
        '
        Me.CmdNuovo_A.Location = New System.Drawing.Point(324, 246)
        Me.CmdNuovo_A.Name = "CmdNuovo_A"
        Me.CmdNuovo_A.Size = New System.Drawing.Size(75, 23)
        Me.CmdNuovo_A.TabIndex = 45
        Me.CmdNuovo_A.Text = "Nuovo"
        Me.CmdNuovo_A.UseVisualStyleBackColor = True
        '
        'ChkRicerca_A
        '
        Me.ChkRicerca_A.AutoSize = True
        Me.ChkRicerca_A.Location = New System.Drawing.Point(378, 217)
        Me.ChkRicerca_A.Name = "ChkRicerca_A"
        Me.ChkRicerca_A.Size = New System.Drawing.Size(156, 17)
        Me.ChkRicerca_A.TabIndex = 42
        Me.ChkRicerca_A.Text = "Si, per individuare la pratica"
        Me.ChkRicerca_A.UseVisualStyleBackColor = True
        '
        'CmbPosizioneProc_A
        '
        Me.CmbPosizioneProc_A.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPosizioneProc_A.FormattingEnabled = True
        Me.CmbPosizioneProc_A.Location = New System.Drawing.Point(148, 190)
        Me.CmbPosizioneProc_A.Name = "CmbPosizioneProc_A"
        Me.CmbPosizioneProc_A.Size = New System.Drawing.Size(416, 21)
        Me.CmbPosizioneProc_A.TabIndex = 41
        '
        'CmdModifica_A
        '
        Me.CmdModifica_A.Enabled = False
        Me.CmdModifica_A.Location = New System.Drawing.Point(405, 246)
        Me.CmdModifica_A.Name = "CmdModifica_A"
        Me.CmdModifica_A.Size = New System.Drawing.Size(75, 23)
        Me.CmdModifica_A.TabIndex = 44
        Me.CmdModifica_A.Text = "Modifica"
        Me.CmdModifica_A.UseVisualStyleBackColor = True
        '
        'CmbAssegnazione_A
        '
        Me.CmbAssegnazione_A.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAssegnazione_A.FormattingEnabled = True
        Me.CmbAssegnazione_A.Location = New System.Drawing.Point(148, 163)
        Me.CmbAssegnazione_A.Name = "CmbAssegnazione_A"
        Me.CmbAssegnazione_A.Size = New System.Drawing.Size(416, 21)
        Me.CmbAssegnazione_A.TabIndex = 40
        '
        'Cmd_Cancella_A
        '
        Me.Cmd_Cancella_A.Enabled = False
        Me.Cmd_Cancella_A.Location = New System.Drawing.Point(486, 246)
        Me.Cmd_Cancella_A.Name = "Cmd_Cancella_A"
        Me.Cmd_Cancella_A.Size = New System.Drawing.Size(75, 23)
        Me.Cmd_Cancella_A.TabIndex = 43
        Me.Cmd_Cancella_A.Text = "Cancella"
        Me.Cmd_Cancella_A.UseVisualStyleBackColor = True
        '
        'CmbEtichetta_A
        '
        Me.CmbEtichetta_A.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEtichetta_A.FormattingEnabled = True
        Me.CmbEtichetta_A.Location = New System.Drawing.Point(148, 136)
        Me.CmbEtichetta_A.Name = "CmbEtichetta_A"
        Me.CmbEtichetta_A.Size = New System.Drawing.Size(416, 21)
        Me.CmbEtichetta_A.TabIndex = 39
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 193)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(113, 13)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "Posizione Processuale"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 13)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "Campo Pratica SelreliaPro:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Etichetta Polisweb: "
        '
        'Lst_A
        '
        Me.Lst_A.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.a, Me.b, Me.c, Me.d, Me.e})
        Me.Lst_A.FullRowSelect = True
        Me.Lst_A.GridLines = True
        Me.Lst_A.HideSelection = False
        Me.Lst_A.Location = New System.Drawing.Point(6, 19)
        Me.Lst_A.MultiSelect = False
        Me.Lst_A.Name = "Lst_A"
        Me.Lst_A.Size = New System.Drawing.Size(558, 111)
        Me.Lst_A.TabIndex = 34
        Me.Lst_A.UseCompatibleStateImageBehavior = False
        Me.Lst_A.View = System.Windows.Forms.View.Details
        '
        'a
        '
        Me.a.Text = "Id"
        Me.a.Width = 0
        '
        'b
        '
        Me.b.Text = "Etichetta"
        Me.b.Width = 195
        '
        'c
        '
        Me.c.Text = "Assegnazione"
        Me.c.Width = 200
        '
        'd
        '
        Me.d.Text = "CampoRicerca"
        Me.d.Width = 95
        '
        'e
        '
        Me.e.Text = "Utilizza in fase di"
        '
        'TxtSezA
        '
        Me.TxtSezA.Location = New System.Drawing.Point(151, 78)
        Me.TxtSezA.Name = "TxtSezA"
        Me.TxtSezA.Size = New System.Drawing.Size(286, 20)
        Me.TxtSezA.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(142, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Denominazione Zona A"
        '
        'TbPgB
        '
        Me.TbPgB.Controls.Add(Me.Label25)
        Me.TbPgB.Controls.Add(Me.PictureBox2)
        Me.TbPgB.Controls.Add(Me.GroupBox1)
        Me.TbPgB.Controls.Add(Me.TxtSezB)
        Me.TbPgB.Controls.Add(Me.Label2)
        Me.TbPgB.Location = New System.Drawing.Point(4, 22)
        Me.TbPgB.Name = "TbPgB"
        Me.TbPgB.Padding = New System.Windows.Forms.Padding(3)
        Me.TbPgB.Size = New System.Drawing.Size(576, 389)
        Me.TbPgB.TabIndex = 1
        Me.TbPgB.Text = "Zona Testo B"
        Me.TbPgB.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(6, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(431, 60)
        Me.Label25.TabIndex = 9
        Me.Label25.Text = resources.GetString("Label25.Text")
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.B
        Me.PictureBox2.Location = New System.Drawing.Point(443, 6)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(124, 89)
        Me.PictureBox2.TabIndex = 8
        Me.PictureBox2.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cmbUtilizza_B)
        Me.GroupBox1.Controls.Add(Me.Lst_B)
        Me.GroupBox1.Controls.Add(Me.CmdNuovo_B)
        Me.GroupBox1.Controls.Add(Me.ChkRicerca_B)
        Me.GroupBox1.Controls.Add(Me.CmbPosizioneProc_B)
        Me.GroupBox1.Controls.Add(Me.CmdModifica_B)
        Me.GroupBox1.Controls.Add(Me.CmbAssegnazione_B)
        Me.GroupBox1.Controls.Add(Me.CmbEtichetta_B)
        Me.GroupBox1.Controls.Add(Me.Cmd_Cancella_B)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 101)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(570, 275)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 218)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 13)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = "Utilizza in fase di:"
        '
        'cmbUtilizza_B
        '
        Me.cmbUtilizza_B.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUtilizza_B.FormattingEnabled = True
        Me.cmbUtilizza_B.Location = New System.Drawing.Point(148, 215)
        Me.cmbUtilizza_B.Name = "cmbUtilizza_B"
        Me.cmbUtilizza_B.Size = New System.Drawing.Size(221, 21)
        Me.cmbUtilizza_B.TabIndex = 49
        '
        'Lst_B
        '
        Me.Lst_B.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader12})
        Me.Lst_B.FullRowSelect = True
        Me.Lst_B.GridLines = True
        Me.Lst_B.HideSelection = False
        Me.Lst_B.Location = New System.Drawing.Point(6, 19)
        Me.Lst_B.MultiSelect = False
        Me.Lst_B.Name = "Lst_B"
        Me.Lst_B.Size = New System.Drawing.Size(558, 111)
        Me.Lst_B.TabIndex = 46
        Me.Lst_B.UseCompatibleStateImageBehavior = False
        Me.Lst_B.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Id"
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Etichetta"
        Me.ColumnHeader2.Width = 195
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Assegnazione"
        Me.ColumnHeader3.Width = 200
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "CampoRicerca"
        Me.ColumnHeader4.Width = 95
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Utilizza in fase di"
        '
        'CmdNuovo_B
        '
        Me.CmdNuovo_B.Location = New System.Drawing.Point(324, 246)
        Me.CmdNuovo_B.Name = "CmdNuovo_B"
        Me.CmdNuovo_B.Size = New System.Drawing.Size(75, 23)
        Me.CmdNuovo_B.TabIndex = 45
        Me.CmdNuovo_B.Text = "Nuovo"
        Me.CmdNuovo_B.UseVisualStyleBackColor = True
        '
        'ChkRicerca_B
        '
        Me.ChkRicerca_B.AutoSize = True
        Me.ChkRicerca_B.Location = New System.Drawing.Point(378, 217)
        Me.ChkRicerca_B.Name = "ChkRicerca_B"
        Me.ChkRicerca_B.Size = New System.Drawing.Size(156, 17)
        Me.ChkRicerca_B.TabIndex = 42
        Me.ChkRicerca_B.Text = "Si, per individuare la pratica"
        Me.ChkRicerca_B.UseVisualStyleBackColor = True
        '
        'CmbPosizioneProc_B
        '
        Me.CmbPosizioneProc_B.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPosizioneProc_B.FormattingEnabled = True
        Me.CmbPosizioneProc_B.Location = New System.Drawing.Point(148, 190)
        Me.CmbPosizioneProc_B.Name = "CmbPosizioneProc_B"
        Me.CmbPosizioneProc_B.Size = New System.Drawing.Size(416, 21)
        Me.CmbPosizioneProc_B.TabIndex = 41
        '
        'CmdModifica_B
        '
        Me.CmdModifica_B.Enabled = False
        Me.CmdModifica_B.Location = New System.Drawing.Point(405, 246)
        Me.CmdModifica_B.Name = "CmdModifica_B"
        Me.CmdModifica_B.Size = New System.Drawing.Size(75, 23)
        Me.CmdModifica_B.TabIndex = 44
        Me.CmdModifica_B.Text = "Modifica"
        Me.CmdModifica_B.UseVisualStyleBackColor = True
        '
        'CmbAssegnazione_B
        '
        Me.CmbAssegnazione_B.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAssegnazione_B.FormattingEnabled = True
        Me.CmbAssegnazione_B.Location = New System.Drawing.Point(148, 163)
        Me.CmbAssegnazione_B.Name = "CmbAssegnazione_B"
        Me.CmbAssegnazione_B.Size = New System.Drawing.Size(416, 21)
        Me.CmbAssegnazione_B.TabIndex = 40
        '
        'CmbEtichetta_B
        '
        Me.CmbEtichetta_B.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEtichetta_B.FormattingEnabled = True
        Me.CmbEtichetta_B.Location = New System.Drawing.Point(148, 136)
        Me.CmbEtichetta_B.Name = "CmbEtichetta_B"
        Me.CmbEtichetta_B.Size = New System.Drawing.Size(416, 21)
        Me.CmbEtichetta_B.TabIndex = 39
        '
        'Cmd_Cancella_B
        '
        Me.Cmd_Cancella_B.Enabled = False
        Me.Cmd_Cancella_B.Location = New System.Drawing.Point(486, 246)
        Me.Cmd_Cancella_B.Name = "Cmd_Cancella_B"
        Me.Cmd_Cancella_B.Size = New System.Drawing.Size(75, 23)
        Me.Cmd_Cancella_B.TabIndex = 43
        Me.Cmd_Cancella_B.Text = "Cancella"
        Me.Cmd_Cancella_B.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 193)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(113, 13)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "Posizione Processuale"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(13, 166)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(118, 13)
        Me.Label10.TabIndex = 36
        Me.Label10.Text = "Campo Pratica SelreliaPro:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(13, 143)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 13)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "Etichetta Polisweb: "
        '
        'TxtSezB
        '
        Me.TxtSezB.Location = New System.Drawing.Point(151, 78)
        Me.TxtSezB.Name = "TxtSezB"
        Me.TxtSezB.Size = New System.Drawing.Size(286, 20)
        Me.TxtSezB.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(142, 20)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Denominazione Zona B"
        '
        'TbPgC
        '
        Me.TbPgC.Controls.Add(Me.Label26)
        Me.TbPgC.Controls.Add(Me.PictureBox3)
        Me.TbPgC.Controls.Add(Me.GroupBox2)
        Me.TbPgC.Controls.Add(Me.TxtSezC)
        Me.TbPgC.Controls.Add(Me.Label3)
        Me.TbPgC.Location = New System.Drawing.Point(4, 22)
        Me.TbPgC.Name = "TbPgC"
        Me.TbPgC.Size = New System.Drawing.Size(576, 389)
        Me.TbPgC.TabIndex = 2
        Me.TbPgC.Text = "Zona Testo C"
        Me.TbPgC.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(6, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(431, 60)
        Me.Label26.TabIndex = 15
        Me.Label26.Text = resources.GetString("Label26.Text")
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = My.Resources.Resources.c
        Me.PictureBox3.Location = New System.Drawing.Point(443, 6)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(124, 85)
        Me.PictureBox3.TabIndex = 14
        Me.PictureBox3.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.cmbUtilizza_C)
        Me.GroupBox2.Controls.Add(Me.Lst_C)
        Me.GroupBox2.Controls.Add(Me.CmdNuovo_C)
        Me.GroupBox2.Controls.Add(Me.CmdModifica_C)
        Me.GroupBox2.Controls.Add(Me.Cmd_Cancella_C)
        Me.GroupBox2.Controls.Add(Me.ChkRicerca_C)
        Me.GroupBox2.Controls.Add(Me.CmbPosizioneProc_C)
        Me.GroupBox2.Controls.Add(Me.CmbAssegnazione_C)
        Me.GroupBox2.Controls.Add(Me.CmbEtichetta_C)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 101)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(570, 275)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(13, 219)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 13)
        Me.Label13.TabIndex = 48
        Me.Label13.Text = "Utilizza in fase di:"
        '
        'cmbUtilizza_C
        '
        Me.cmbUtilizza_C.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUtilizza_C.FormattingEnabled = True
        Me.cmbUtilizza_C.Location = New System.Drawing.Point(148, 216)
        Me.cmbUtilizza_C.Name = "cmbUtilizza_C"
        Me.cmbUtilizza_C.Size = New System.Drawing.Size(224, 21)
        Me.cmbUtilizza_C.TabIndex = 47
        '
        'Lst_C
        '
        Me.Lst_C.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader16})
        Me.Lst_C.FullRowSelect = True
        Me.Lst_C.GridLines = True
        Me.Lst_C.HideSelection = False
        Me.Lst_C.Location = New System.Drawing.Point(6, 19)
        Me.Lst_C.MultiSelect = False
        Me.Lst_C.Name = "Lst_C"
        Me.Lst_C.Size = New System.Drawing.Size(558, 111)
        Me.Lst_C.TabIndex = 46
        Me.Lst_C.UseCompatibleStateImageBehavior = False
        Me.Lst_C.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Id"
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Etichetta"
        Me.ColumnHeader6.Width = 195
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Assegnazione"
        Me.ColumnHeader7.Width = 200
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "CampoRicerca"
        Me.ColumnHeader8.Width = 95
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Utilizza in fase di"
        '
        'CmdNuovo_C
        '
        Me.CmdNuovo_C.Location = New System.Drawing.Point(324, 246)
        Me.CmdNuovo_C.Name = "CmdNuovo_C"
        Me.CmdNuovo_C.Size = New System.Drawing.Size(75, 23)
        Me.CmdNuovo_C.TabIndex = 45
        Me.CmdNuovo_C.Text = "Nuovo"
        Me.CmdNuovo_C.UseVisualStyleBackColor = True
        '
        'CmdModifica_C
        '
        Me.CmdModifica_C.Enabled = False
        Me.CmdModifica_C.Location = New System.Drawing.Point(405, 246)
        Me.CmdModifica_C.Name = "CmdModifica_C"
        Me.CmdModifica_C.Size = New System.Drawing.Size(75, 23)
        Me.CmdModifica_C.TabIndex = 44
        Me.CmdModifica_C.Text = "Modifica"
        Me.CmdModifica_C.UseVisualStyleBackColor = True
        '
        'Cmd_Cancella_C
        '
        Me.Cmd_Cancella_C.Enabled = False
        Me.Cmd_Cancella_C.Location = New System.Drawing.Point(486, 246)
        Me.Cmd_Cancella_C.Name = "Cmd_Cancella_C"
        Me.Cmd_Cancella_C.Size = New System.Drawing.Size(75, 23)
        Me.Cmd_Cancella_C.TabIndex = 43
        Me.Cmd_Cancella_C.Text = "Cancella"
        Me.Cmd_Cancella_C.UseVisualStyleBackColor = True
        '
        'ChkRicerca_C
        '
        Me.ChkRicerca_C.AutoSize = True
        Me.ChkRicerca_C.Location = New System.Drawing.Point(378, 218)
        Me.ChkRicerca_C.Name = "ChkRicerca_C"
        Me.ChkRicerca_C.Size = New System.Drawing.Size(156, 17)
        Me.ChkRicerca_C.TabIndex = 42
        Me.ChkRicerca_C.Text = "Si, per individuare la pratica"
        Me.ChkRicerca_C.UseVisualStyleBackColor = True
        '
        'CmbPosizioneProc_C
        '
        Me.CmbPosizioneProc_C.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPosizioneProc_C.FormattingEnabled = True
        Me.CmbPosizioneProc_C.Location = New System.Drawing.Point(148, 189)
        Me.CmbPosizioneProc_C.Name = "CmbPosizioneProc_C"
        Me.CmbPosizioneProc_C.Size = New System.Drawing.Size(416, 21)
        Me.CmbPosizioneProc_C.TabIndex = 41
        '
        'CmbAssegnazione_C
        '
        Me.CmbAssegnazione_C.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAssegnazione_C.FormattingEnabled = True
        Me.CmbAssegnazione_C.Location = New System.Drawing.Point(148, 162)
        Me.CmbAssegnazione_C.Name = "CmbAssegnazione_C"
        Me.CmbAssegnazione_C.Size = New System.Drawing.Size(416, 21)
        Me.CmbAssegnazione_C.TabIndex = 40
        '
        'CmbEtichetta_C
        '
        Me.CmbEtichetta_C.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEtichetta_C.FormattingEnabled = True
        Me.CmbEtichetta_C.Location = New System.Drawing.Point(148, 135)
        Me.CmbEtichetta_C.Name = "CmbEtichetta_C"
        Me.CmbEtichetta_C.Size = New System.Drawing.Size(416, 21)
        Me.CmbEtichetta_C.TabIndex = 39
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(13, 192)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(113, 13)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Posizione Processuale"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(13, 165)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(118, 13)
        Me.Label14.TabIndex = 36
        Me.Label14.Text = "Campo Pratica SelreliaPro:"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(13, 142)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 13)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "Etichetta Polisweb: "
        '
        'TxtSezC
        '
        Me.TxtSezC.Location = New System.Drawing.Point(151, 78)
        Me.TxtSezC.Name = "TxtSezC"
        Me.TxtSezC.Size = New System.Drawing.Size(286, 20)
        Me.TxtSezC.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 20)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Denominazione Zona C"
        '
        'CmdEsci
        '
        Me.CmdEsci.Location = New System.Drawing.Point(509, 518)
        Me.CmdEsci.Name = "CmdEsci"
        Me.CmdEsci.Size = New System.Drawing.Size(75, 23)
        Me.CmdEsci.TabIndex = 1
        Me.CmdEsci.Text = "&Esci"
        Me.CmdEsci.UseVisualStyleBackColor = True
        '
        'Dlg
        '
        Me.Dlg.FileName = "OpenFileDialog1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ModificaToolStripMenuItem, Me.GuidaToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(628, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EsciToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'EsciToolStripMenuItem
        '
        Me.EsciToolStripMenuItem.Name = "EsciToolStripMenuItem"
        Me.EsciToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.EsciToolStripMenuItem.Text = "&Esci"
        '
        'ModificaToolStripMenuItem
        '
        Me.ModificaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TrovaPraticaToolStripMenuItem, Me.ToolStripMenuItem1, Me.AssegnaToolStripMenuItem, Me.ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem})
        Me.ModificaToolStripMenuItem.Name = "ModificaToolStripMenuItem"
        Me.ModificaToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.ModificaToolStripMenuItem.Text = "&Modifica"
        '
        'TrovaPraticaToolStripMenuItem
        '
        Me.TrovaPraticaToolStripMenuItem.Name = "TrovaPraticaToolStripMenuItem"
        Me.TrovaPraticaToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.TrovaPraticaToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.TrovaPraticaToolStripMenuItem.Text = "&Trova Pratica"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(316, 6)
        '
        'AssegnaToolStripMenuItem
        '
        Me.AssegnaToolStripMenuItem.Name = "AssegnaToolStripMenuItem"
        Me.AssegnaToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.AssegnaToolStripMenuItem.Text = "Assegna Parte"
        '
        'ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem
        '
        Me.ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem.Name = "ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem"
        Me.ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem.ShortcutKeyDisplayString = "F7"
        Me.ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem.Size = New System.Drawing.Size(319, 22)
        Me.ConfermaAggiornamentoInserimentoPraticaToolStripMenuItem.Text = "Conferma Aggiornamento / Inserimento Pratica"
        '
        'GuidaToolStripMenuItem
        '
        Me.GuidaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VisualizzaGuidaToolStripMenuItem, Me.InfoEVersioneToolStripMenuItem, Me.HelpdeskSelreliaProToolStripMenuItem})
        Me.GuidaToolStripMenuItem.Name = "GuidaToolStripMenuItem"
        Me.GuidaToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.GuidaToolStripMenuItem.Text = "Guida"
        '
        'VisualizzaGuidaToolStripMenuItem
        '
        Me.VisualizzaGuidaToolStripMenuItem.Name = "VisualizzaGuidaToolStripMenuItem"
        Me.VisualizzaGuidaToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.VisualizzaGuidaToolStripMenuItem.Text = "Visualizza Guida"
        '
        'InfoEVersioneToolStripMenuItem
        '
        Me.InfoEVersioneToolStripMenuItem.Name = "InfoEVersioneToolStripMenuItem"
        Me.InfoEVersioneToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.InfoEVersioneToolStripMenuItem.Text = "Info e Versione"
        '
        'HelpdeskSelreliaProToolStripMenuItem
        '
        Me.HelpdeskSelreliaProToolStripMenuItem.Name = "HelpdeskSelreliaProToolStripMenuItem"
        Me.HelpdeskSelreliaProToolStripMenuItem.Size = New System.Drawing.Size(157, 22)
        Me.HelpdeskSelreliaProToolStripMenuItem.Text = "Helpdesk SelreliaPro"
        '
        'cmdAddFileSelreliaPro
        '
        Me.cmdAddFileSelreliaPro.Location = New System.Drawing.Point(324, 518)
        Me.cmdAddFileSelreliaPro.Name = "cmdAddFileSelreliaPro"
        Me.cmdAddFileSelreliaPro.Size = New System.Drawing.Size(163, 23)
        Me.cmdAddFileSelreliaPro.TabIndex = 55
        Me.cmdAddFileSelreliaPro.Text = "Collega il documento"
        Me.cmdAddFileSelreliaPro.UseVisualStyleBackColor = True
        Me.cmdAddFileSelreliaPro.Visible = False
        '
        'txtGiorniPreAvviso
        '
        Me.txtGiorniPreAvviso.Location = New System.Drawing.Point(164, 429)
        Me.txtGiorniPreAvviso.MaxLength = 3
        Me.txtGiorniPreAvviso.Name = "txtGiorniPreAvviso"
        Me.txtGiorniPreAvviso.Size = New System.Drawing.Size(52, 20)
        Me.txtGiorniPreAvviso.TabIndex = 4
        Me.txtGiorniPreAvviso.Text = "7"
        Me.txtGiorniPreAvviso.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(10, 432)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(144, 13)
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "Imposta giorni di preavviso a:"
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(628, 553)
        Me.Controls.Add(Me.cmdAddFileSelreliaPro)
        Me.Controls.Add(Me.CmdEsci)
        Me.Controls.Add(Me.TabMain)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AlriLor"
        Me.TabMain.ResumeLayout(False)
        Me.Tb_Agg.ResumeLayout(False)
        Me.TabAcq.ResumeLayout(False)
        Me.TbAcq.ResumeLayout(False)
        Me.TbAcq.PerformLayout()
        Me.PnlNuovo.ResumeLayout(False)
        Me.PnlNuovo.PerformLayout()
        Me.PnlRicerca.ResumeLayout(False)
        Me.PnlRicerca.PerformLayout()
        Me.TbParti.ResumeLayout(False)
        Me.gBoxParti.ResumeLayout(False)
        Me.gBoxParti.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.Tb_Imp.ResumeLayout(False)
        Me.Tb_Imp.PerformLayout()
        Me.TbImpo.ResumeLayout(False)
        Me.TbPgA.ResumeLayout(False)
        Me.TbPgA.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Box_A.ResumeLayout(False)
        Me.Box_A.PerformLayout()
        Me.TbPgB.ResumeLayout(False)
        Me.TbPgB.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TbPgC.ResumeLayout(False)
        Me.TbPgC.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

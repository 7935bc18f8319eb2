Imports System.IO

''' <summary>
''' Job 10: started with a document, the program files it into a folder of a case.
''' </summary>
Public Class FileTests
    ''' <summary>
    ''' Each test gets a fresh Home: a new temporary folder with its alexql.ini, which Home.Run
    ''' passes to the child as XDG_DATA_HOME.
    ''' </summary>
    Private ReadOnly oHome As New Home()

    Public Sub New()
        ' The database is reset to its schema first, so the case and the four ax_prat_docs rows
        ' inserted below belong to case 1 and no earlier rows remain. Of those rows, two are 'F'
        ' rows with full backslash paths, one is a 'D' row and one is an 'F' row with an empty
        ' path.
        Db.Reset()
        Sample.Configure()
        Db.Execute("INSERT INTO ax_pratiche (pr_codice, pr_oggetto) VALUES ('000001', 'ROSSI MARIO / BANCA'); INSERT INTO ax_nomi (ragione_sociale) VALUES ('ROSSI MARIO');" &
                   "INSERT INTO ax_prat_rif VALUES (1, 1, 'C'); INSERT INTO ax_prat_docs VALUES " &
                   "(1, '" & Folder("Atti") & "', 'F'), (1, '" & Folder("Posta") & "', 'F'), (1, 'lettera.doc', 'D'), (1, '', 'F')")
        ' The two folders must exist on disk, because the filing tests copy into Posta and keep an
        ' older file in Atti.
        Directory.CreateDirectory(Path.Combine(oHome.Folder, "pratica/Atti"))
        Directory.CreateDirectory(Path.Combine(oHome.Folder, "pratica/Posta"))
    End Sub

    ''' <summary>
    ''' A path as the program writes them, with backslashes.
    ''' </summary>
    Private Function Folder(ByVal sName As String) As String
        ' Folder("Atti") ends in "\pratica\Atti", the ending that the list assertion in
        ' DocumentCopiedIntoTheChosenFolder checks.
        Return Path.Combine(oHome.Folder, "pratica", sName).Replace("/", "\")
    End Function

    ''' <summary>
    ''' This must run inside a step on the form's thread. It searches "rossi" and then clicks the
    ''' row whose first column is "1".
    ''' </summary>
    Private Shared Sub FindCase()
        Ui.Main.TxtSearch.Text = "rossi"
        Ui.Click(Ui.Main.CmdSearch)
        Ui.ClickItem(Ui.Main.LstPratiche, "1")
    End Sub

    <Fact>
    Public Sub DocumentCopiedIntoTheChosenFolder()
        Dim sDocument As String = oHome.WriteFile("scaricati/atto.pdf", "atto")
        ' The document's path, with backslashes, is the program's only argument, so the program
        ' starts in filing mode.
        Dim sOut As String = oHome.Run(AddressOf FileDocument_Child, sDocument.Replace("/", "\"))
        Assert.Contains("MSG alrilor: File archiviato con successo", sOut)
        ' The copy lands in Posta because the child selects index 1 of the folder list.
        Assert.Equal("atto", File.ReadAllText(Path.Combine(oHome.Folder, "pratica/Posta/atto.pdf")))
        ' The source no longer exists, so filing moves the document rather than copying it.
        Assert.False(File.Exists(sDocument))
    End Sub

    Public Shared Sub FileDocument_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   Assert.Equal("atto.pdf", Ui.Main.txtNomeFile.Text)
                   Assert.Equal("---- Selezionare la cartella ----", Ui.Main.lblIstruzioni.Text)
                   FindCase()
                   ' Only the two folder rows that have a path are expected, in insertion order,
                   ' and Atti comes first.
                   Assert.Equal(2, Ui.Main.lstCartelle.Items.Count)
                   Assert.EndsWith("\pratica\Atti", Ui.Main.lstCartelle.Items(0).ToString())
                   Ui.Main.lstCartelle.SelectedIndex = 1
                   Ui.Click(Ui.Main.cmdAddFileSelreliaPro)
               End Sub)
    End Sub

    <Fact>
    Public Sub MailNeedsItsLicenceAndIsNotFiledTwice()
        Dim sDocument As String = oHome.WriteFile("scaricati/posta.eml", "nuova")
        ' An older file of the same name already sits in Atti, the folder the child picks later.
        oHome.WriteFile("pratica/Atti/posta.eml", "vecchia")
        Dim sOut As String = oHome.Run(AddressOf FileMail_Child, sDocument.Replace("/", "\"))
        ' The three boxes are expected in this order: the licence message, then the first click
        ' with no folder selected, then the click after Atti is chosen.
        Assert.Contains("MSG Verifica Attivazione: Errore nella verifica delle licenze, contattare il supporto melronix. (http://help.support.example/)" & vbLf &
                        "MSG alrilor: Nessuna Cartella di Destinazione è Selezionata" & vbLf & "MSG alrilor: File esiste già", sOut)
        ' Neither file is changed: the older copy is not overwritten and the new one stays where
        ' it was.
        Assert.Equal("vecchia", File.ReadAllText(Path.Combine(oHome.Folder, "pratica/Atti/posta.eml")))
        Assert.Equal("nuova", File.ReadAllText(sDocument))
    End Sub

    ''' <summary>
    ''' Each action is a separate step, so the message box it opens is answered before the next one
    ''' runs.
    ''' </summary>
    Public Shared Sub FileMail_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   Assert.Equal("posta.eml", Ui.Main.txtNomeFile.Text)
                   FindCase()
               End Sub,
               Sub() Ui.Click(Ui.Main.cmdAddFileSelreliaPro),
               Sub() Ui.Main.lstCartelle.SelectedIndex = 0,
               Sub() Ui.Click(Ui.Main.cmdAddFileSelreliaPro))
    End Sub

    <Fact>
    Public Sub ExportArgumentStartsAsUsual()
        oHome.WriteExport(Sample.Export())
        ' The output is discarded, but Run still requires no FAIL line and a zero exit code.
        Call oHome.Run(AddressOf Export_Child, Path.Combine(oHome.Folder, "alexpro/POLISWEB.TXT").Replace("/", "\"))
    End Sub

    Public Shared Sub Export_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   ' With the export as the argument, the filing button stays hidden and only two
                   ' tabs exist, unlike filing mode.
                   Assert.False(Ui.Main.cmdAddFileSelreliaPro.Visible)
                   Assert.Equal(2, Ui.Main.TabMain.TabPages.Count)
               End Sub)
    End Sub
End Class

Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Jobs 1, 2 and 11: the start, the connection, the profiles and the menus.
''' </summary>
Public Class StartTests
    Public Sub New()
        ' This is the same per-test reset as in the settings tests.
        Db.Reset()
    End Sub

    <Fact>
    Public Sub MainWindowOpensConnected()
        Dim sOut As String = New Home().Run(AddressOf MainWindowOpensConnected_Child)
        ' The menu and cancelled-profile tests expect DONE to be absent, so its presence marks a
        ' run that the program did not end by itself.
        Assert.Contains("DONE", sOut)
    End Sub

    Public Shared Sub MainWindowOpensConnected_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   Assert.Equal("MelroNix QuickPick", Ui.Main.Text)
                   Assert.Equal("Responsabile", Ui.Main.CmbResponsabile.Text)
                   ' The party combo's items are joined through Cast(Of Object), so their string
                   ' forms are compared.
                   Assert.Equal("0 - Ignora|C - Cliente|N - Controparte|P - Altra parte", String.Join("|", Ui.Main.cmbParti.Items.Cast(Of Object)))
                   Assert.Contains(".Prossima Udienza", Ui.Main.CmbAssegnazione_A.Items.Cast(Of String))
               End Sub)
    End Sub

    <Fact>
    Public Sub ConnectionStringForPasswordAndWindowsSignIn()
        Assert.Contains("DONE", New Home().Run(AddressOf PasswordConnection_Child))
        ' An empty password with Integrated set to "1" gives the SSPI form, which drops the user,
        ' the password and the trailing provider options.
        Assert.Contains("DONE", New Home(Home.Ini(sPassword:="", sIntegrated:="1")).Run(AddressOf SspiConnection_Child))
        ' A blank Integrated Security, as SQL logins leave it, signs in with the password.
        Assert.Contains("DONE", New Home(Home.Ini(sIntegrated:="")).Run(AddressOf PasswordConnection_Child))
    End Sub

    Public Shared Sub PasswordConnection_Child()
        ' The password form keeps an empty Integrated Security= and appends Home.Port to localhost
        ' after a comma.
        Ui.Run(AddressOf Startup.Main,
               Sub() Assert.Equal("Provider=SQLOLEDB.1;Integrated Security=;Persist Security Info=False;User ID=alrilor;Password=alrilor;Initial Catalog=alrilor;Data Source=localhost," & Home.Port & ";Use Procedure for Prepare=1;Auto Translate=True;Packet Size=4096;", clsMain.CONNECTION_STRING))
    End Sub

    Public Shared Sub SspiConnection_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub() Assert.Equal("Provider=SQLOLEDB.1;Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=alrilor;Data Source=localhost," & Home.Port & ";", clsMain.CONNECTION_STRING))
    End Sub

    <Fact>
    Public Sub MainWindowOpensWithEveryoneHidden()
        ' With every manager hidden, the window must still open, but with an empty manager combo.
        Db.Execute("UPDATE ax_responsabili SET re_nascondi = true")
        Assert.Contains("DONE", New Home().Run(AddressOf NobodyListed_Child))
    End Sub

    Public Shared Sub NobodyListed_Child()
        Ui.Run(AddressOf Startup.Main, Sub() Assert.Equal(0, Ui.Main.CmbResponsabile.Items.Count))
    End Sub

    <Fact>
    Public Sub ConnectionFailuresEndTheProgram()
        ' Home("") writes no settings file of its own, and the program reports the generic
        ' unexpected error.
        Assert.Contains("MSG alrilor: Errore imprevisto", New Home("").Run(AddressOf NoWindow_Child))
        Dim sOut As String = New Home(Home.Ini(sPassword:="wrong")).Run(AddressOf NoWindow_Child)
        ' \[\d+\] matches the bracketed error number, and the server's authentication text must
        ' follow it.
        Assert.Matches("MSG Apertura Connession: \[\d+\] - .*password authentication failed", sOut)
        ' On port 1 only the numbered prefix is checked, since the rest of the message is not
        ' fixed.
        Assert.Matches("MSG Apertura Connession: \[\d+\] - ", New Home(Home.Ini(sPort:="1")).Run(AddressOf NoWindow_Child))
    End Sub

    Public Shared Sub NoWindow_Child()
        ' Any step running fails the test, because it means a window opened despite the connection
        ' failure.
        Ui.Run(AddressOf Startup.Main, Sub() Assert.True(False, "a window opened"))
    End Sub

    <Fact>
    Public Sub ProfileChosenUsesItsFolder()
        Dim oHome As New Home("")
        ' The keys are 1, 2 and 4, with spaces around the first "=". Only Studio and Casa are
        ' offered, so "4=Altro" is not listed.
        oHome.WriteFile("SelreliaPro/profili.ini", "[Profili]" & vbCrLf & "1 = Studio" & vbCrLf & "2=Casa" & vbCrLf & "4=Altro" & vbCrLf)
        oHome.WriteFile("SelreliaPro/Casa/alexql.ini", Home.Ini())
        Assert.Contains("DONE", oHome.Run(AddressOf ProfileChosen_Child))
        ' Choosing a profile creates a temp folder inside that profile's folder.
        Assert.True(Directory.Exists(Path.Combine(oHome.Folder, "SelreliaPro/Casa/temp")))
    End Sub

    Public Shared Sub ProfileChosen_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   ' Single() fails unless exactly one profile dialog is open.
                   Dim oProfili As FrmProfili = Application.OpenForms.OfType(Of FrmProfili).Single()
                   Assert.Equal("Studio|Casa", String.Join("|", oProfili.cmbProfili.Items.Cast(Of String)))
                   ' Index 1 is Casa, the only profile given its own settings file.
                   oProfili.cmbProfili.SelectedIndex = 1
                   Ui.Click(oProfili.CmdOk)
               End Sub,
               Sub() Assert.EndsWith("\SelreliaPro\Casa", clsMain.PRIVATE_PATH))
    End Sub

    <Fact>
    Public Sub ProfileCancelledEndsTheProgram()
        Dim oHome As New Home()
        ' The lower-case section name still brings up the dialog, since the child clicks Cancel on
        ' it.
        oHome.WriteFile("SelreliaPro/profili.ini", "[profili]" & vbCrLf & "1=Studio" & vbCrLf)
        Dim sOut As String = oHome.Run(AddressOf ProfileCancelled_Child)
        Assert.Contains("MSG Selezione Profilo: Nessun profilo selezionato, operazione annullata", sOut)
        Assert.DoesNotContain("DONE", sOut)
    End Sub

    Public Shared Sub ProfileCancelled_Child()
        Ui.Run(AddressOf Startup.Main, Sub() Ui.Click(Application.OpenForms.OfType(Of FrmProfili).Single().CmdCancel))
    End Sub

    <Fact>
    Public Sub MenusShowHelpVersionAndExit()
        Dim sOut As String = New Home().Run(AddressOf Menus_Child)
        Assert.Contains("MSG alrilor: MelroNix per PolisWeb Versione 1.0.0.0", sOut)
        ' The help file request must name the chm file, and the helpdesk request must name its
        ' address.
        Assert.Matches("Help viewer stand-in: asked to open .*alexpro4polisweb\.chm", sOut)
        Assert.Contains("Help viewer stand-in: asked to open http://helpdesk.example/", sOut)
        Assert.DoesNotContain("DONE", sOut)
    End Sub

    Public Shared Sub Menus_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub() Ui.Main.InfoEVersioneToolStripMenuItem.PerformClick(),
               Sub() Ui.Main.VisualizzaGuidaToolStripMenuItem.PerformClick(),
               Sub() Ui.Main.HelpdeskSelreliaProToolStripMenuItem.PerformClick(),
               Sub() Threading.Thread.Sleep(500),
               Sub() Ui.Main.EsciToolStripMenuItem.PerformClick())
    End Sub
End Class

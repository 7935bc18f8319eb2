Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports Npgsql

''' <summary>
''' The program is driven in a child process of this assembly (it ends with End on many paths, and
''' a file argument changes its start): the child runs one scenario, a Shared Sub of a test class,
''' named in ALRILOR_SCENARIO, and prints every message box it answers.
''' </summary>
Public Module Program
    Public Function Main() As Integer
        Console.OutputEncoding = Text.Encoding.UTF8
        Dim sScenario() As String = Environment.GetEnvironmentVariable("ALRILOR_SCENARIO").Split("|"c)
        Try
            GetType(Program).Assembly.GetType(sScenario(0)).GetMethod(sScenario(1)).Invoke(Nothing, Nothing)
        Catch ex As TargetInvocationException
            Ui.Fail(ex.InnerException)
        End Try
        Return 0
    End Function
End Module

''' <summary>
''' A user of the program in the child process: answers message boxes and runs the steps one at a
''' time on the form's own thread, once the window it acts on is shown.
''' </summary>
Public Module Ui
    ''' <summary>
    ''' The texts of the buttons to press in the next message boxes, such as "No".
    ''' </summary>
    Public ReadOnly Answers As New Queue(Of String)

    Public Sub Run(ByVal oStart As Action, ParamArray oSteps() As Action)
        Dim nStep As Integer = 0
        Dim oTimer As New Timer With {.Interval = 100}
        AddHandler oTimer.Tick,
            Sub()
                Try
                    Dim oBox As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                    If oBox IsNot Nothing Then
                        Answer(oBox)
                    ElseIf Not bBusy AndAlso Application.OpenForms.Cast(Of Form).Any(Function(f) f.Visible) Then
                        If nStep < oSteps.Length Then
                            ' Run after this tick, so that a message box the step opens is answered.
                            nStep += 1
                            Dim oStep As Action = oSteps(nStep - 1)
                            bBusy = True
                            Application.OpenForms(0).BeginInvoke(New Action(Sub() Perform(oStep)))
                        Else
                            oTimer.Stop()
                            For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                oForm.Close()
                            Next
                        End If
                    End If
                Catch ex As Exception
                    Fail(ex)
                End Try
            End Sub
        oTimer.Start()
        oStart()
        oTimer.Stop()
        Console.WriteLine("DONE")
    End Sub

    Private bBusy As Boolean

    Private Sub Perform(ByVal oStep As Action)
        Try
            oStep()
        Catch ex As Exception
            Fail(ex)
        End Try
        bBusy = False
    End Sub

    ''' <summary>
    ''' Prints the message and presses the button of the next queued answer, else the first one.
    ''' </summary>
    Private Sub Answer(ByVal oBox As Form)
        Dim sText As String = oBox.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oBox)
        Dim oButtons() As Button = oBox.GetType().GetField("buttons", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(oBox)
        Console.WriteLine("MSG " & oBox.Text & ": " & sText)
        Console.Out.Flush()
        Dim oButton As Button = oButtons.First(Function(b) b IsNot Nothing)
        If Answers.Count > 0 Then
            Dim sWanted As String = Answers.Dequeue()
            oButton = oButtons.First(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = sWanted)
        End If
        oButton.PerformClick()
    End Sub

    Public Sub Fail(ByVal ex As Exception)
        Console.WriteLine("FAIL " & ex.ToString())
        Console.Out.Flush()
        Environment.Exit(1)
    End Sub

    Public ReadOnly Property Main As FrmMain
        Get
            Return Application.OpenForms.OfType(Of FrmMain).Single()
        End Get
    End Property

    ''' <summary>
    ''' A click of the user: the tabs that hold the control are brought forward, and it must be
    ''' shown and enabled.
    ''' </summary>
    Public Sub Click(ByVal oControl As Control)
        Dim oParent As Control = oControl
        Do While oParent.Parent IsNot Nothing
            If TypeOf oParent Is TabPage Then CType(oParent.Parent, TabControl).SelectedTab = oParent
            oParent = oParent.Parent
        Loop
        Assert.True(oControl.Visible And oControl.Enabled, oControl.Name & " is hidden or disabled")
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oControl, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Selects the item whose first column is sText and clicks the list.
    ''' </summary>
    Public Sub ClickItem(ByVal oList As ListView, ByVal sText As String)
        oList.SelectedItems.Clear()
        oList.Items.Cast(Of ListViewItem).First(Function(i) i.Text = sText).Selected = True
        Click(oList)
    End Sub

    Public Function Column(ByVal oList As ListView, ByVal nColumn As Integer) As String
        Return String.Join("|", oList.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(nColumn).Text))
    End Function
End Module

''' <summary>
''' The user's local application-data folder of one test, with its alexql.ini and export.
''' </summary>
Public Class Home
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "alrilor-" & Guid.NewGuid().ToString("N"))
    Public Shared ReadOnly Property Port As String
        Get
            Return If(Environment.GetEnvironmentVariable("ALRILOR_DB_PORT"), "55432")
        End Get
    End Property

    ''' <summary>
    ''' The checkout this test assembly was built in.
    ''' </summary>
    Public Shared ReadOnly Property Repo As String
        Get
            Dim sFolder As String = Path.GetDirectoryName(GetType(Home).Assembly.Location)
            Do Until File.Exists(Path.Combine(sFolder, "stubs/db/schema.sql"))
                sFolder = Path.GetDirectoryName(sFolder)
            Loop
            Return sFolder
        End Get
    End Property

    ''' <summary>
    ''' With sIni "" the folder has no alexql.ini.
    ''' </summary>
    Public Sub New(Optional ByVal sIni As String = Nothing)
        If sIni Is Nothing Then sIni = Ini()
        Directory.CreateDirectory(Folder)
        If sIni.Length > 0 Then WriteFile("SelreliaPro/alexql.ini", sIni)
    End Sub

    Public Shared Function Ini(Optional ByVal sPassword As String = "alrilor", Optional ByVal sPort As String = Nothing, Optional ByVal sIntegrated As String = "0") As String
        Return "[Connection String]" & vbCrLf & "Data Source=localhost," & If(sPort, Port) & vbCrLf & "Initial Catalog=alrilor" & vbCrLf &
            "User ID=alrilor" & vbCrLf & "User Password=" & sPassword & vbCrLf & "Integrated Security=" & sIntegrated & vbCrLf
    End Function

    Public Function WriteFile(ByVal sName As String, ByVal sText As String) As String
        Dim sPath As String = Path.Combine(Folder, sName)
        Directory.CreateDirectory(Path.GetDirectoryName(sPath))
        File.WriteAllText(sPath, sText)
        Return sPath
    End Function

    ''' <summary>
    ''' The export, its lines joined with CR LF as the registry writes them.
    ''' </summary>
    Public Sub WriteExport(ParamArray sLines() As String)
        WriteFile("alexpro/polisweb.txt", String.Join(vbCrLf, sLines) & vbCrLf)
    End Sub

    ''' <summary>
    ''' Runs the scenario in a child process with this folder as local application data, and
    ''' returns what it printed; it must end without a failure.
    ''' </summary>
    Public Function Run(ByVal oScenario As Action, ParamArray sArgs() As String) As String
        Dim oInfo As New ProcessStartInfo("mono", "--debug """ & GetType(Program).Assembly.Location & """ " & String.Join(" ", sArgs.Select(Function(a) """" & a & """")))
        oInfo.UseShellExecute = False
        oInfo.WorkingDirectory = Path.GetDirectoryName(GetType(Program).Assembly.Location)
        oInfo.RedirectStandardOutput = True
        oInfo.RedirectStandardError = True
        oInfo.StandardOutputEncoding = Text.Encoding.UTF8
        oInfo.EnvironmentVariables("XDG_DATA_HOME") = Folder
        oInfo.EnvironmentVariables("MONO_HELP_VIEWER") = Path.Combine(Repo, "stubs/help-viewer.sh")
        oInfo.EnvironmentVariables("ALRILOR_SCENARIO") = oScenario.Method.DeclaringType.FullName & "|" & oScenario.Method.Name
        Using oChild As Process = Process.Start(oInfo)
            Dim oError = oChild.StandardError.ReadToEndAsync()
            Dim oOut = oChild.StandardOutput.ReadToEndAsync()
            If Not oChild.WaitForExit(120000) Then
                oChild.Kill()
                Assert.True(False, "no end in time: " & oOut.Result)
            End If
            Assert.False(oOut.Result.Contains("FAIL ") Or oChild.ExitCode <> 0, oOut.Result & oError.Result)
            Return oOut.Result
        End Using
    End Function
End Class

''' <summary>
''' The database stand-in, reset to its fresh schema before each test.
''' </summary>
Public Class Db
    Public Shared ReadOnly Property ConnectionString As String
        Get
            Return "Host=localhost;Port=" & Home.Port & ";Database=alrilor;Username=alrilor;Password=alrilor"
        End Get
    End Property

    Public Shared Sub Reset()
        Execute(File.ReadAllText(Path.Combine(Home.Repo, "stubs/db/schema.sql")))
    End Sub

    Public Shared Sub Execute(ByVal sSql As String)
        Using oConn As New NpgsqlConnection(ConnectionString), oCmd As New NpgsqlCommand(sSql, oConn)
            oConn.Open()
            oCmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The rows of the query, each as its columns' text joined with "|", rows joined with ";".
    ''' </summary>
    Public Shared Function Rows(ByVal sSql As String) As String
        Dim oRows As New List(Of String)
        Using oConn As New NpgsqlConnection(ConnectionString), oCmd As New NpgsqlCommand(sSql, oConn)
            oConn.Open()
            Using oReader = oCmd.ExecuteReader()
                Do While oReader.Read()
                    oRows.Add(String.Join("|", Enumerable.Range(0, oReader.FieldCount).Select(Function(i) Convert.ToString(oReader.GetValue(i)))))
                Loop
            End Using
        End Using
        Return String.Join(";", oRows)
    End Function
End Class

''' <summary>
''' The README's example export with its deadline and hearing moved into the future, and the office
''' settings that read it.
''' </summary>
Public Module Sample
    Public ReadOnly Deadline As String = Today.AddDays(30).ToString("dd\/MM\/yyyy")
    Public ReadOnly Hearing As String = Today.AddDays(40).ToString("dd\/MM\/yyyy")

    Public Function Export() As String()
        Return File.ReadAllLines(Path.Combine(Home.Repo, "example/polisweb.txt")).Select(Function(l) l.Replace("15/12/2026", Deadline).Replace("20/01/2027", Hearing)).ToArray()
    End Function

    ''' <summary>
    ''' The zone headings of the example, as saved on the settings tab.
    ''' </summary>
    Public Sub Configure()
        Db.Execute("INSERT INTO ax_pw_parametri (pw_sezione_a, pw_sezione_b, pw_sezione_c, pw_gg_preavviso) VALUES ('Ruolo Generale n.', 'Elenco Parti', 'Storico Eventi', 7)")
    End Sub

    ''' <summary>
    ''' A mapping rule as the settings tab stores it; nCode is tipo_campo_speciale.
    ''' </summary>
    Public Sub Map(ByVal nSection As Integer, ByVal sLabel As String, ByVal sAssignment As String, ByVal nCode As Integer, Optional ByVal bSearch As Boolean = False, Optional ByVal nUsage As Integer = 0)
        Db.Execute(String.Format("INSERT INTO ax_pw_parametri_dettagli (idsezione, etichetta, campo_speciale, tipo_campo_speciale, campo_ricerca, assegnazione, pos_proc, tipo_utilizzo) VALUES ({0}, '{1}', {2}, {3}, {4}, '{5}', '', {6})",
                                 nSection, sLabel, nCode > 0, nCode, bSearch, sAssignment, nUsage))
    End Sub

    ''' <summary>
    ''' The example's mappings of the README: every zone A field, both parties, the dated lines.
    ''' </summary>
    Public Sub MapAll()
        Map(1, "Numero di Ruolo", ".Numero di Ruolo", 0, bSearch:=True)
        Map(1, "Giudice", ".Giudice", 0)
        Map(1, "Sezione", "Riferimento/Sezione", 3)
        Map(1, "Materia", "Materia", 4)
        Map(1, "Stato", "Stato", 5)
        Map(1, "Prossima Udienza", ".Prossima Udienza", 0)
        Map(2, "Attore", "Parte", 1)
        Map(2, "Convenuto", "Parte", 1)
        Map(3, "Scadenza/Termine", "Scadenza", 2)
    End Sub
End Module

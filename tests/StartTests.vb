<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Jobs 1, 2 and 11: the start, the connection, the profiles and the menus.
''' </summary>
Public Class StartTests
    Public Sub New()
        Db.Reset()
    End Sub

    <Fact>
    Public Sub MainWindowOpensConnected()
        Dim sOut As String = New Home().Run(AddressOf MainWindowOpensConnected_Child)
        Assert.Contains("DONE", sOut)
    End Sub

    Public Shared Sub MainWindowOpensConnected_Child()
        Ui.Run(AddressOf Startup.Main,
               Sub()
                   Assert.Equal("MelroNix QuickPick", Ui.Main.Text)
                   Assert.Equal("Responsabile", Ui.Main.CmbResponsabile.Text)
                   Assert.Equal("0 - Ignora|C - Cliente|N - Controparte|P - Altra parte", String.Join("|", Ui.Main.cmbParti.Items.Cast(Of Object)))
               End Sub)
    End Sub
End Class

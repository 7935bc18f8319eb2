' Stand-in for System.Windows.Forms.Help, whose ShowHelp with a HelpNavigator does nothing on Mono:
' as Mono's own ShowHelp with a keyword does, it starts the help viewer named by MONO_HELP_VIEWER
' (else chmsee) on the file or address. Only the members the program calls.
Namespace Global.System.Windows.Forms

    Public Class Help
        Public Shared Sub ShowHelp(ByVal parent As Control, ByVal url As String, ByVal navigator As HelpNavigator)
            ShowHelp(parent, url, "")
        End Sub

        Public Shared Sub ShowHelp(ByVal parent As Control, ByVal url As String, ByVal keyword As String)
            Dim sArgument As String = If(keyword > "", url & "::/" & keyword, url)
            Try
                Process.Start(New ProcessStartInfo(If(Environment.GetEnvironmentVariable("MONO_HELP_VIEWER"), "chmsee"), """" & sArgument & """") With {.UseShellExecute = False}).Dispose()
            Catch ex As Global.System.ComponentModel.Win32Exception
                MessageBox.Show("The help viewer could not load: " & ex.Message)
            End Try
        End Sub
    End Class
End Namespace

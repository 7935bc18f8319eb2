''' <summary>
''' Loads settings, opens the database, runs the main form modally, then closes the connection.
''' </summary>
Module Startup
    <STAThread>
    Public Sub Main()
        If Not ReadIni() Then
            MsgBox("Errore imprevisto", MsgBoxStyle.Critical)
            End
        End If
        If Open_Db() Then
            FrmMain.ShowDialog()
            Close_Db()
        End If
    End Sub
End Module

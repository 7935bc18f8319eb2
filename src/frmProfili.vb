Public Class FrmProfili

    ''' <summary>
    ''' On entry Tag holds the base folder. On OK it becomes base\profile, and that folder is
    ''' created if missing.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim sPath As String

        sPath = Me.Tag
        sPath = sPath & "\" & Me.cmbProfili.Text
        Me.Tag = sPath

        If My.Computer.FileSystem.DirectoryExists(sPath) = False Then
            My.Computer.FileSystem.CreateDirectory(Me.Tag)
        End If

        Me.Hide()

    End Sub

    ''' <summary>
    ''' An empty Tag tells the caller the choice was cancelled.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Tag = ""
        Me.Hide()
    End Sub
End Class

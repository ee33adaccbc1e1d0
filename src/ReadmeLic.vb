Public Class ReadmeLic

    ''' <summary>
    ''' Shown as "Decline" while the licence terms wait for an answer: refusing them ends the
    ''' program.
    ''' </summary>
    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        Me.Close()
        If Button_OK.Text = "Decline" Then
            End
        End If
    End Sub

    ''' <summary>
    ''' Records the acceptance where LoadLic looks for it, so later starts skip the dialog.
    ''' </summary>
    Private Sub Button_Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Accept.Click
        Try
            Dim settingsPath As String = EasySubtitlesJoiner.StoreSettingsPath
            My.Computer.FileSystem.CreateDirectory(settingsPath.Substring(0, settingsPath.LastIndexOf("\")))
            My.Computer.FileSystem.WriteAllText(settingsPath, "Accepted", False)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "Error!")
        End Try
        Me.Close()
    End Sub
End Class

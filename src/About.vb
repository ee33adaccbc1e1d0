''' <summary>
''' Dialog where OK closes the form and the homepage button opens the site through the shell's
''' default handler.
''' </summary>
Public Class About

    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        Me.Close()
    End Sub

    Private Sub Button_Homepage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Homepage.Click
        Try
            ' Launch failures are caught so the dialog stays open and only shows the message.
            Process.Start("https://homepage.example/")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.MsgBoxSetForeground, "Error Openning URL")
        End Try
    End Sub
End Class

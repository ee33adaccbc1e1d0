''' <summary>
''' Dialog that works like the About form, with an extra button that opens a donation page in the
''' browser. Each button handler stands alone with no shared state, and any launch failure is caught
''' and shown in a foreground message box.
''' </summary>
Public Class Donate

    Private Sub Button_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_OK.Click
        Me.Close()
    End Sub

    Private Sub Button_Homepage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Homepage.Click
        Try
            Process.Start("https://homepage.example/")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.MsgBoxSetForeground, "Error Openning URL")
        End Try
    End Sub

    Private Sub Button_Donate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Donate.Click
        Try
            Process.Start("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
        Catch ex As Exception
            ' The error text is followed by a blank line and a fallback telling the user to send
            ' the donation to the author's mail address.
            MsgBox(ex.Message + ControlChars.NewLine + _
                   ControlChars.NewLine + _
                   "If you want to donate and this error appeared" + ControlChars.NewLine + _
                   "Please send the amount you like to author@mail.example", _
                 MsgBoxStyle.MsgBoxSetForeground, "Error Openning URL")
        End Try

    End Sub
End Class

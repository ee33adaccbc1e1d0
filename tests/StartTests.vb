''' <summary>
''' Checks what the program does at start and from its information buttons: the licence dialog and
''' the acceptance file that lets later starts skip it, the Readme and License files written beside
''' the program, and the About and Donate texts.
''' </summary>
Public Class StartTests
    <Fact>
    Sub FirstStartShowsTheLicenceAndAcceptingItSkipsTheDialogLater()
        Ui.Run(Sub()
                   Dim form = Ui.MainForm()
                   Dim settings As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "EasySubtitlesJoiner")
                   ' Removing the settings folder makes this count as a first start.
                   If Directory.Exists(settings) Then Directory.Delete(settings, True)
                   ' A second reply stands ready, so a second licence dialog would be recorded
                   ' instead of hanging the test; Assert.Single then shows none opened.
                   Dim seen = Ui.Answer("Accept", "Accept")
                   form.LoadLic()
                   Assert.StartsWith("License: Easy Subtitles Joiner (EasySubsJoiner) Copyright (c) 2012 EVNEFEN", seen(0))
                   Assert.Equal("Accepted", File.ReadAllText(Path.Combine(settings, "EasySubtitlesJoiner.lic")))
                   form.LoadLic()
                   Assert.Single(seen)
               End Sub)
    End Sub

    <Fact>
    Sub ReadmeAndLicenseAreWrittenBesideTheProgram()
        Ui.Run(Sub()
                   Dim folder As String = Path.GetDirectoryName(GetType(Global.EasySubtitlesJoiner.EasySubtitlesJoiner).Assembly.Location)
                   File.Delete(Path.Combine(folder, "Readme.txt"))
                   File.Delete(Path.Combine(folder, "License.txt"))
                   ' ExportFiles writes both files again beside the program's assembly.
                   Ui.Handler(Ui.MainForm(), "ExportFiles")
                   Assert.Contains("Drop two or more .srt files on the list", File.ReadAllText(Path.Combine(folder, "Readme.txt")))
                   Assert.StartsWith("Easy Subtitles Joiner (EasySubsJoiner) Copyright (c) 2012 EVNEFEN", File.ReadAllText(Path.Combine(folder, "License.txt")))
               End Sub)
    End Sub

    <Fact>
    Sub AboutAndDonateOpenWithTheirTextsAndCloseWithOk()
        Ui.Run(Sub()
                   Dim form = Ui.MainForm()
                   Dim seen = Ui.Answer("OK", "OK")
                   Ui.Click(form, "Button_About_Click")
                   Ui.Click(form, "Button_Donate_Click")
                   Assert.StartsWith("About: Easy Subtitles Joiner", seen(0))
                   Assert.Contains("Copyright © EVNEFEN 2012", seen(0))
                   Assert.StartsWith("Donate: Easy Subtitles Joiner is freeware.", seen(1))
               End Sub)
    End Sub
End Class

''' <summary>
''' Checks saving: the joined text is written as SubRip in the chosen encoding, or passed to the
''' converter for any other format, and one file alone is refused. Joined drops two files whose join
''' is known: b's 0.500 to 1.200 follows a's end of 2.500, giving 3.000 to 3.700.
''' </summary>
Public Class SaveTests
    Private Shared Function Joined(ByVal folder As String) As Global.EasySubtitlesJoiner.EasySubtitlesJoiner
        Dim form = Ui.MainForm()
        Ui.Drop(form, Ui.Srt(folder, "a.srt", "00:00:01,000 --> 00:00:02,500"), Ui.Srt(folder, "b.srt", "00:00:00,500 --> 00:00:01,200"))
        Return form
    End Function

    <Fact>
    Sub SaveAsSubRipWritesTheJoinedTextInTheChosenEncodingAndNeedsTwoFiles()
        Ui.Run(Sub()
                   Dim folder As String = Ui.NewFolder("save")
                   Dim form = Joined(folder)
                   form.ComboBox_Encoding.Text = "Unicode"
                   Dim target As String = Path.Combine(folder, "joined.srt")
                   ' The file dialog gets the target name, then OK closes the confirmation.
                   Dim seen = Ui.Answer("file:" & target, "OK")
                   Ui.Click(form, "Button_Save_Click")
                   Assert.Equal("Done!: File Saved!", seen(1))
                   ' FF FE is the byte order mark of little-endian UTF-16, which the Unicode
                   ' choice writes.
                   Assert.Equal({&HFF, &HFE}, File.ReadAllBytes(target).Take(2).Select(Function(b) CInt(b)))
                   Assert.Equal(form.TextBox_SubTexts.Text, File.ReadAllText(target, Text.Encoding.Unicode))
               End Sub)
        Ui.Run(Sub()
                   Dim form = Ui.MainForm()
                   Ui.Drop(form, Ui.Srt(Ui.NewFolder("single"), "a.srt", "00:00:01,000 --> 00:00:02,000"))
                   Dim seen = Ui.Answer("OK")
                   Ui.Click(form, "Button_Save_Click")
                   ' The check comes before the file dialog, so this confirmation is the only
                   ' dialog that opens.
                   Assert.Equal({"Confirmation!: Please add at least two files to join!"}, seen)
               End Sub)
    End Sub

    <Fact>
    Sub SaveAsWebVttConvertsTheJoinAndAFormatTheConverterLacksFails()
        Ui.Run(Sub()
                   Dim folder As String = Ui.NewFolder("webvtt")
                   Dim form = Joined(folder)
                   form.ComboBox_Format.Text = "WebVTT (*.vtt)"
                   Dim target As String = Path.Combine(folder, "joined.vtt")
                   Dim seen = Ui.Answer("file:" & target, "OK", "file:" & Path.Combine(folder, "joined.ass"), "OK")
                   Ui.Click(form, "Button_Save_Click")
                   Assert.Equal("Done!: File Saved!", seen(1))
                   ' WebVTT output carries a header, dots before the milliseconds and no cue
                   ' numbers.
                   Assert.Equal({"WEBVTT", "00:00:01.000 --> 00:00:02.500", "Line 1", "00:00:03.000 --> 00:00:03.700", "Line 1"},
                                File.ReadAllLines(target).Where(Function(line) line <> ""))
                   ' The intermediate file beside the target is gone once the save ends.
                   Assert.False(File.Exists(target & "_tmp"))
                   ' The converter knows only SubRip and WebVTT, so this format ends in the error
                   ' dialog.
                   form.ComboBox_Format.Text = "Advanced Sub Station Alpha (*.ass)"
                   Ui.Click(form, "Button_Save_Click")
                   Assert.Equal("Error!: There was an error while converting file!", seen(3))
               End Sub)
    End Sub
End Class

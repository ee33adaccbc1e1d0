''' <summary>
''' Drives the main form through its handlers on the test thread: files are dropped, the background
''' join is awaited through Ui.Join, and list rows and joined text are checked against times worked
''' out by hand. Each later file is shifted to start after the previous file's shifted end, and the
''' offset box changes that shift only when Plus or Minus rebuilds the join. Dialogs are answered in
''' advance through Ui.Answer, in the order they are expected to open.
''' </summary>
Public Class JoinTests
    <Fact>
    Sub DroppedFilesJoinWithShiftedTimesAndRunningNumbers()
        Ui.Run(Sub()
                   Dim folder As String = Ui.NewFolder("join")
                   Dim form = Ui.MainForm()
                   Dim threads As New List(Of Integer)
                   ' Records the thread of every change to the joined text, so the last assertion
                   ' can show the background join hands its results back to the form's thread.
                   AddHandler form.TextBox_SubTexts.TextChanged, Sub() threads.Add(Threading.Thread.CurrentThread.ManagedThreadId)
                   Ui.Drop(form, Ui.Srt(folder, "a.srt", "00:00:01,000 --> 00:00:02,500", "00:00:03,000 --> 00:00:04,000"),
                           Ui.Srt(folder, "b.srt", "00:00:00,500 --> 00:00:01,200", "00:00:02,000 --> 00:00:03,000"),
                           Ui.Srt(folder, "c.srt", "00:00:01,000 --> 00:00:02,000", "00:00:03,000 --> 00:00:04,000"))
                   ' Rows read name, start, end, cue count: b follows a's end, 4.000 + 0.500 =
                   ' 4.500 and 4.000 + 3.000 = 7.000, and c follows b's end, 7.000 + 1.000 = 8.000
                   ' and 7.000 + 4.000 = 11.000.
                   Assert.Equal({"a.srt 00:00:01,000 00:00:04,000 2", "b.srt 00:00:04,500 00:00:07,000 2", "c.srt 00:00:08,000 00:00:11,000 2"}, Ui.Rows(form))
                   ' Cues are renumbered 1 to 6 across the files; blank lines and the "Line n"
                   ' texts that Ui.Srt writes are filtered out.
                   Assert.Equal({"1", "00:00:01,000 --> 00:00:02,500", "2", "00:00:03,000 --> 00:00:04,000",
                                 "3", "00:00:04,500 --> 00:00:05,200", "4", "00:00:06,000 --> 00:00:07,000",
                                 "5", "00:00:08,000 --> 00:00:09,000", "6", "00:00:10,000 --> 00:00:11,000"},
                                form.TextBox_SubTexts.Lines.Where(Function(line) line <> "" AndAlso Not line.StartsWith("Line")))
                   Assert.True(form.Button_Save.Enabled)
                   ' The join changes the form's controls on the form's own thread.
                   Assert.Equal({Threading.Thread.CurrentThread.ManagedThreadId}, threads.Distinct())
               End Sub)
    End Sub

    <Fact>
    Sub DroppedWebVttIsConvertedAndJoinedAndAFileWithoutCuesIsRefused()
        Ui.Run(Sub()
                   Dim folder As String = Ui.NewFolder("convert")
                   Dim first As String = Ui.Srt(folder, "first.srt", "00:00:01,000 --> 00:00:02,000")
                   Dim clip As String = Ui.NewFolder("convert/clip")
                   ' An older .srt beside it, whose path holds the clip's name too, and older ones whose
                   ' names hold it, so that one of them most likely comes first in the folder's listing.
                   Ui.Srt(clip, "a.srt", "00:00:09,000 --> 00:00:10,000")
                   For index As Integer = 1 To 20
                       Ui.Srt(clip, "clip " & index & ".srt", "00:00:09,000 --> 00:00:10,000")
                   Next
                   ' With no hours field, the time reads as minutes, seconds and milliseconds, so
                   ' the converted clip.srt holds 00:00:01,000 --> 00:00:02,500.
                   File.WriteAllText(Path.Combine(clip, "clip.vtt"), "WEBVTT" & vbLf & vbLf & "00:01.000 --> 00:02.500" & vbLf & "Hello" & vbLf)
                   File.WriteAllText(Path.Combine(folder, "empty.vtt"), "WEBVTT" & vbLf & vbLf & "no cues" & vbLf)
                   Dim form = Ui.MainForm()
                   Dim seen = Ui.Answer("Yes", "Yes", "OK")
                   Ui.Drop(form, first, Path.Combine(clip, "clip.vtt"))
                   Assert.StartsWith("Confirmation: This file is not in SubRip SRT format!", seen(0))
                   ' clip.srt follows first.srt's end of 2.000, so 1.000 and 2.500 become 3.000
                   ' and 4.500; the name shows the converted file was added, not an older .srt of
                   ' that folder.
                   Assert.Equal({"first.srt 00:00:01,000 00:00:02,000 1", "clip.srt 00:00:03,000 00:00:04,500 1"}, Ui.Rows(form))
                   ' empty.vtt has no time line, so the converter writes nothing and the drop is
                   ' refused.
                   Ui.Drop(form, Path.Combine(folder, "empty.vtt"))
                   Assert.Equal("Error!: This file is not a valid subtitle format!", seen(2))
                   Assert.Equal(2, form.ListView1.Items.Count)
               End Sub)
    End Sub

    <Fact>
    Sub OffsetKeysChangeTheBoxAndSetLaterEarlierAndRestoreRebuildTheJoin()
        Ui.Run(Sub()
                   Dim folder As String = Ui.NewFolder("offset")
                   Dim form = Ui.MainForm()
                   Ui.Drop(form, Ui.Srt(folder, "a.srt", "00:00:01,000 --> 00:00:04,000"), Ui.Srt(folder, "b.srt", "00:00:00,500 --> 00:00:03,000"))
                   ' The digits fill the mask as 00:00:01:999; + adds one millisecond and carries
                   ' into the seconds.
                   form.MaskedTextBox1.Text = "000001999"
                   Ui.Handler(form, "MaskedTextBox1_KeyPress", form.MaskedTextBox1, New KeyPressEventArgs("+"c))
                   Assert.Equal("00:00:02:000", form.MaskedTextBox1.Text)
                   Ui.Handler(form, "MaskedTextBox1_MouseWheel", form.MaskedTextBox1, New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
                   Ui.Handler(form, "MaskedTextBox1_KeyPress", form.MaskedTextBox1, New KeyPressEventArgs("-"c))
                   ' A wheel step down and the - key each take one millisecond: 2.000, 1.999,
                   ' 1.998.
                   Assert.Equal("00:00:01:998", form.MaskedTextBox1.Text)
                   Ui.Handler(form, "MaskedTextBox1_MouseWheel", form.MaskedTextBox1, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
                   Ui.Handler(form, "MaskedTextBox1_MouseWheel", form.MaskedTextBox1, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
                   ' Two wheel steps up restore 2.000, so b's shift grows by two seconds: 0.500 +
                   ' 4.000 + 2.000 = 6.500.
                   Ui.Join(form, Sub() Ui.Click(form, "Button_Plus_Click"))
                   Assert.Equal("b.srt 00:00:06,500 00:00:09,000 1", Ui.Rows(form)(1))
                   Assert.Contains("00:00:06,500 --> 00:00:09,000", form.TextBox_SubTexts.Text)
                   form.MaskedTextBox1.Text = "000001000"
                   ' Minus starts again from the unshifted times, not from the last result: 0.500
                   ' + 4.000 - 1.000 = 3.500.
                   Ui.Join(form, Sub() Ui.Click(form, "Button_Minus_Click"))
                   Assert.Equal("b.srt 00:00:03,500 00:00:06,000 1", Ui.Rows(form)(1))
                   Ui.Join(form, Sub() Ui.Click(form, "Button_RestoreTime_Click"))
                   Assert.Equal({"a.srt 00:00:01,000 00:00:04,000 1", "b.srt 00:00:04,500 00:00:07,000 1"}, Ui.Rows(form))
                   Assert.True(form.Button_Plus.Enabled)
               End Sub)
    End Sub

    <Fact>
    Sub ClearEmptiesTheJoinAndTheArrowShowsAndHidesTheText()
        Ui.Run(Sub()
                   Dim folder As String = Ui.NewFolder("clear")
                   Dim form = Ui.MainForm()
                   Ui.Drop(form, Ui.Srt(folder, "a.srt", "00:00:01,000 --> 00:00:02,000"), Ui.Srt(folder, "b.srt", "00:00:01,000 --> 00:00:02,000"))
                   ' The arrow toggles the width between 525 and 991 to show or hide the joined
                   ' text.
                   Ui.Click(form, "Button_ShowHide_Click")
                   Assert.Equal(New Drawing.Size(991, 277), form.Size)
                   Assert.Equal("<-", form.Button_ShowHide.Text)
                   Ui.Click(form, "Button_ShowHide_Click")
                   Assert.Equal(New Drawing.Size(525, 277), form.Size)
                   Ui.Click(form, "Button_Clear_Click")
                   Assert.Empty(form.ListView1.Items)
                   Assert.Equal("", form.TextBox_SubTexts.Text)
                   Assert.False(form.Button_Save.Enabled Or form.Button_Clear.Enabled Or form.MaskedTextBox1.Enabled Or form.Button_Plus.Enabled)
               End Sub)
    End Sub
End Class

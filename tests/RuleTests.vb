''' <summary>
''' Checks rules of the main form that stand apart from a plain join: mending a broken time
''' separator, marking times that cannot be read, dropping a file that vanished before Restore, and
''' choosing the text encoding. Each test builds its form on a thread of its own through Ui.Run.
''' </summary>
Public Class RuleTests
    <Fact>
    Sub FixSeparatorMendsEachVariantOnlyBetweenSingleSpaces()
        Ui.Run(Sub()
                   Dim form = Ui.MainForm()
                   ' Every variant is mended to the standard arrow, but only when it stands
                   ' between single spaces.
                   For Each separator As String In {" -> ", " - > ", " ->> ", " -- > ", " - -> ", " -->> ", " ---> "}
                       Assert.Equal("00:00:01,000 --> 00:00:02,000", form.FixSeparator("00:00:01,000" & separator & "00:00:02,000"))
                   Next
                   Assert.Equal("00:00:01,000->00:00:02,000", form.FixSeparator("00:00:01,000->00:00:02,000"))
               End Sub)
    End Sub

    <Fact>
    Sub AnEndTimeCombineTimesCannotReadMarksTheRowAndKeepsSaveDisabled()
        Ui.Run(Sub()
                   Dim folder As String = Ui.NewFolder("invalid")
                   Dim form = Ui.MainForm()
                   ' a.srt's one-digit fields cannot be read, so b, whose times depend on a's end,
                   ' gets no times and the join cannot be saved.
                   Ui.Drop(form, Ui.Srt(folder, "a.srt", "0:0:1,0 --> 0:0:5,0"), Ui.Srt(folder, "b.srt", "00:00:01,000 --> 00:00:02,000"))
                   Assert.StartsWith("b.srt Invalid Time! Invalid Time!", Ui.Rows(form)(1))
                   Assert.False(form.Button_Save.Enabled)
                   Assert.True(form.Button_Clear.Enabled)
               End Sub)
    End Sub

    <Fact>
    Sub RestoreLeavesOutAFileThatVanished()
        Ui.Run(Sub()
                   Dim folder As String = Ui.NewFolder("vanished")
                   Dim form = Ui.MainForm()
                   Dim gone As String = Ui.Srt(folder, "b.srt", "00:00:01,000 --> 00:00:02,000")
                   Ui.Drop(form, Ui.Srt(folder, "a.srt", "00:00:01,000 --> 00:00:02,000"), gone, Ui.Srt(folder, "c.srt", "00:00:01,000 --> 00:00:02,000"))
                   ' The file goes after the drop, so only the rebuild on Restore finds it
                   ' missing.
                   File.Delete(gone)
                   Dim seen = Ui.Answer("OK")
                   Ui.Join(form, Sub() Ui.Click(form, "Button_RestoreTime_Click"))
                   Assert.StartsWith("Error!: This file is not exists! and will be remove from the list!", seen(0))
                   ' c now follows a's end of 2.000 directly: 1.000 + 2.000 = 3.000.
                   Assert.Equal({"a.srt 00:00:01,000 00:00:02,000 1", "c.srt 00:00:03,000 00:00:04,000 1"}, Ui.Rows(form))
               End Sub)
    End Sub

    <Fact>
    Sub GetEncodingFollowsTheListAndFallsBackToDefault()
        Ui.Run(Sub()
                   Dim form = Ui.MainForm()
                   form.ComboBox_Encoding.Text = "UTF32"
                   Assert.Same(Text.Encoding.UTF32, form.GetEncoding())
                   ' With nothing selected the choice falls back to the system default encoding.
                   form.ComboBox_Encoding.SelectedIndex = -1
                   Assert.Same(Text.Encoding.Default, form.GetEncoding())
               End Sub)
    End Sub
End Class

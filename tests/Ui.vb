<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on a thread of its own, so it gets fresh default forms, and answers the modal
''' dialogs that the program opens.
''' </summary>
Module Ui
    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "joiner-tests")

    Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim thread As New Threading.Thread(Sub()
                                               Try
                                                   ' The background worker's completion is posted to the control that Windows
                                                   ' Forms marshals through, which here stays on the first thread that made one.
                                                   Dim marshal As New Control
                                                   marshal.CreateControl()
                                                   GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, marshal)
                                                   body()
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                           End Sub)
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        Assert.True(thread.Join(TimeSpan.FromMinutes(2)), "the test hung on an unanswered dialog")
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' The main form as the program makes it, behind the startup check: its window is made, as the
    ''' join marshals to it, but it is not shown, so Load does not run.
    ''' </summary>
    Function MainForm() As Global.EasySubtitlesJoiner.EasySubtitlesJoiner
        Dim form = Global.EasySubtitlesJoiner.My.MyProject.Forms.EasySubtitlesJoiner
        Assert.NotEqual(IntPtr.Zero, form.Handle)
        form.ComboBox_Encoding.Text = "Default"
        form.ComboBox_Format.Text = "SubRip (*.srt)"
        Return form
    End Function

    Function NewFolder(ByVal name As String) As String
        Dim folder As String = Path.Combine(Work, name)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Function Srt(ByVal folder As String, ByVal name As String, ByVal ParamArray cues As String()) As String
        Dim text As New Text.StringBuilder
        For index As Integer = 0 To cues.Length - 1
            text.Append(index + 1 & vbCrLf & cues(index) & vbCrLf & "Line " & index + 1 & vbCrLf & vbCrLf)
        Next
        Dim file As String = Path.Combine(folder, name)
        IO.File.WriteAllText(file, text.ToString)
        Return file
    End Function

    '''<summary>Each row of the list as "name start end count".</summary>
    Function Rows(ByVal form As Global.EasySubtitlesJoiner.EasySubtitlesJoiner) As String()
        Return form.ListView1.Items.Cast(Of ListViewItem).Select(Function(item) String.Join(" ", item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(4).Select(Function(column) column.Text))).ToArray
    End Function

    Sub Handler(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object())
        target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
    End Sub

    Sub Click(ByVal form As Form, ByVal name As String)
        Handler(form, name, form, EventArgs.Empty)
    End Sub

    ''' <summary>Runs an action that starts the join and pumps messages until it has completed.</summary>
    Sub Join(ByVal form As Global.EasySubtitlesJoiner.EasySubtitlesJoiner, ByVal action As Action)
        Dim done As Boolean = False
        Dim completed As ComponentModel.RunWorkerCompletedEventHandler = Sub() done = True
        AddHandler form.BackgroundWorker1.RunWorkerCompleted, completed
        action()
        Dim until As Date = Now.AddSeconds(60)
        While Not done AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        RemoveHandler form.BackgroundWorker1.RunWorkerCompleted, completed
        Assert.True(done, "the join did not complete")
    End Sub

    Sub Drop(ByVal form As Global.EasySubtitlesJoiner.EasySubtitlesJoiner, ByVal ParamArray files As String())
        Dim args As New DragEventArgs(New DataObject(DataFormats.FileDrop, files), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Join(form, Sub() Handler(form, "ListView1_DragDrop", form.ListView1, args))
    End Sub

    ''' <summary>
    ''' Answers each modal form that opens with the next reply: the text of the button to press, or
    ''' "file:" and the name to type into a file dialog. Each form's title and text are recorded.
    ''' A form that opens after the last reply is left open, and the test fails on it.
    ''' </summary>
    Function Answer(ByVal ParamArray replies As String()) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If open.Modal AndAlso open.Visible AndAlso open.DialogResult = DialogResult.None AndAlso seen.Count < replies.Length Then
                                           seen.Add(open.Text & ": " & Describe(open))
                                           Respond(open, replies(seen.Count - 1))
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return seen
    End Function

    Private Function Describe(ByVal form As Form) As String
        Dim field As FieldInfo = form.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        If field IsNot Nothing Then Return field.GetValue(form)
        Return String.Join(" ", Controls(form).OfType(Of Label).Select(Function(label) label.Text))
    End Function

    Private Sub Respond(ByVal form As Form, ByVal reply As String)
        If reply.StartsWith("file:") Then
            Controls(form).OfType(Of ComboBox).First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = reply.Substring(5)
            reply = "Save"
        End If
        Dim button As Button = Controls(form).OfType(Of Button).FirstOrDefault(Function(b) b.Visible AndAlso b.Text.Replace("&", "") = reply)
        button.PerformClick()
    End Sub

    Private Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(child) {child}.Concat(Controls(child)))
    End Function
End Module

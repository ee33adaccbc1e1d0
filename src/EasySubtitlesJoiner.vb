' Joins several SubRip subtitle files into one, shifting each later file's cue times to follow the
' end of the file before it and renumbering cues so they continue across files. Dropped files are
' queued in Dropped. Non-.srt files are first converted by a bundled converter executable that is
' written to the temp folder for each run. A background worker then marshals GetTimes onto the
' form's thread once per queued path. Each call adds a list row (name, first start, last end, cue
' count, full path) and appends the rewritten text to TextBox_SubTexts. CombineTimes and
' CombineNumbers read the rows already added, so rows must arrive in order, and NewSubtoJoin
' tracks which row the next file follows. The plus, minus and restore buttons rebuild everything
' from the stored paths, and saving either writes the text directly or converts it with the same
' converter.
Imports System.ComponentModel
Imports System.Threading
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO


Public Class EasySubtitlesJoiner
    Public FirstSubEndingTime As String
    ''' <summary>
    ''' Matches a whole timing line "start --&gt; end", allowing a leading minus on any part and
    ''' either ':' or ',' before the milliseconds. Examples: "00:01:02,500 --&gt; 00:01:04,000" or
    ''' "00:00:01:200 --&gt; 00:00:02:000".
    ''' </summary>
    Private Shared _regexTimeCodes As New Regex("^-?\d+:-?\d+:-?\d+[:,]-?\d+\s*-->\s*-?\d+:-?\d+:-?\d+[:,]-?\d+$", RegexOptions.Compiled)
    ''' <summary>
    ''' Stricter form: digits only, a comma before the milliseconds, and no signs.
    ''' </summary>
    Private Shared _regexTimeCodes2 As New Regex("^\d+:\d+:\d+,\d+\s*-->\s*\d+:\d+:\d+,\d+$", RegexOptions.Compiled)
    ''' <summary>
    ''' Matches a line made only of digits, optionally followed by whitespace. These are treated as
    ''' cue index lines, which are counted and renumbered.
    ''' </summary>
    Private Shared _regexTimeCodesNumbers As New Regex("(^\d+$|^\d+\s+$)", RegexOptions.Compiled)
    ''' <summary>
    ''' Picks out the end half of a timing line, e.g. "--&gt; 00:01:04,000". It is anchored at the
    ''' end of the line.
    ''' </summary>
    Private Shared _regexTime As New Regex("-->\s*-?\d+:-?\d+:-?\d+[:,]-?\d+$|-->\s*\d+:\d+:\d+,\d+$", RegexOptions.Compiled)
    ''' <summary>
    ''' Queue of full file paths that the background worker consumes in order. It is cleared before
    ''' each new drop and each rebuild.
    ''' </summary>
    Private Dropped As New ArrayList
    ''' <summary>
    ''' Set by the converter output handler. It is reset to False before and after each conversion,
    ''' so a stale success cannot carry over to the next run.
    ''' </summary>
    Public Converted As Boolean = False
    ''' <summary>
    ''' Index of the list row whose end time the next file is shifted from. It starts at 0 (the
    ''' first file), is incremented after each appended file, and is reset by Clear and by a
    ''' rebuild.
    ''' </summary>
    Private NewSubtoJoin As Integer = 0
    Public StoreSettingsPath As String = ""
    ''' <summary>
    ''' Manual-offset state read by CombineTimes. IsPlus or IsMinus chooses the direction, and
    ''' GetMaskedText holds the offset text, read at positions 0, 3, 6 and 9 as hours, minutes,
    ''' seconds and milliseconds. All four are reset when the worker completes.
    ''' </summary>
    Public IsManualEdit As Boolean = False
    Public GetMaskedText As String = ""
    Public IsPlus As Boolean = False
    Public IsMinus As Boolean = False
#Region "FormLoad"
    ''' <summary>
    ''' Ends the process unless the running executable's file name is exactly
    ''' EasySubtitlesJoiner.exe. The comparison is case-sensitive, and End stops everything right
    ''' after Close.
    ''' </summary>
    Private Sub GetName()
        Try
            If (Path.GetFileName(Application.ExecutablePath) <> "EasySubtitlesJoiner.exe") Then
                MsgBox("Failed to start Easy Subtitles Joiner!" + vbNewLine + "Please re-download Easy Subtitles Joiner and try it again!", MsgBoxStyle.Critical, "Fatal Error!")
                Me.Close()
                End
            End If
        Catch ex As Exception
            MsgBox("Failed to start Easy Subtitles Joiner!" + vbNewLine + "Please re-download Easy Subtitles Joiner and try it again!", MsgBoxStyle.Critical, "Fatal Error!")
            Me.Close()
            End
        End Try
    End Sub
    ''' <summary>
    ''' Compares the executable's hash, hex-encoded a second time by getHex, with the text of
    ''' EasySubtitlesJoiner.dat beside it. Any mismatch or read failure, such as a missing .dat,
    ''' ends the process.
    ''' </summary>
    Private Sub GetHash()
        Try
            Dim getLIC As String = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\EasySubtitlesJoiner.dat")
            Dim getHashLocal As String = getSHA512Hash(My.Application.Info.DirectoryPath & "\EasySubtitlesJoiner.exe")
            Dim getHashLocalHex As String = getHex(getHashLocal)
            If getHashLocalHex <> getLIC Then
                MsgBox("Failed to start Easy Subtitles Joiner!" + vbNewLine + "Please re-download Easy Subtitles Joiner and try it again!", MsgBoxStyle.Critical, "Fatal Error!")
                Me.Close()
                End
            End If
        Catch ex As Exception
            MsgBox("Failed to start Easy Subtitles Joiner!" + vbNewLine + "Please re-download Easy Subtitles Joiner and try it again!", MsgBoxStyle.Critical, "Fatal Error!")
            Me.Close()
            End
        End Try
    End Sub
#End Region
#Region "General"
    ''' <summary>
    ''' Despite the parameter name, input is a file path. Each of the 64 hash bytes becomes two
    ''' lowercase hex digits, giving a 128-character string.
    ''' </summary>
    Public Function getSHA512Hash(ByVal input As String) As String
        Dim sha512Managed As SHA512 = SHA512.Create()
        Dim fileStream As New FileStream(input, FileMode.Open, FileAccess.Read, FileShare.Read)
        Dim hash As Byte() = sha512Managed.ComputeHash(fileStream)
        Dim s As New System.Text.StringBuilder
        For i As Integer = 0 To hash.Length - 1
            s.Append(hash(i).ToString("x2"))
        Next
        Return s.ToString
    End Function
    ''' <summary>
    ''' Encodes the string as UTF-16 little-endian bytes and appends each byte's Hex with no
    ''' padding. Example: 'a' gives bytes 61 00, which become "61" and "0", so "610". The .dat
    ''' content must match this double encoding exactly.
    ''' </summary>
    Private Function getHex(ByVal str As String) As String
        Dim utfx As New UnicodeEncoding
        Dim s As New StringBuilder
        Dim raw As Byte() = utfx.GetBytes(str)
        Dim b As Byte
        For Each b In raw
            s.Append(Hex(b))
        Next
        Return s.ToString
    End Function
    ''' <summary>
    ''' Overwrites Readme.txt and License.txt beside the executable with the embedded texts. Any
    ''' write failure is ignored.
    ''' </summary>
    Private Sub ExportFiles()
        Try
            Dim getRM As String = My.Resources.Readme
            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\Readme.txt", getRM, False)
            Dim getLIC As String = My.Resources.License
            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\License.txt", getLIC, False)
        Catch ex As Exception


        End Try

    End Sub
    ''' <summary>
    ''' Only file drops get the Copy effect. Anything else keeps the default effect, so DragDrop is
    ''' not raised for it.
    ''' </summary>
    Private Sub ListView1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
    ''' <summary>
    ''' Drops are ignored while the worker runs. Dropped is cleared, so only this drop's files are
    ''' queued, and paths that are not existing files (folders, for instance) are skipped.
    ''' </summary>
    Private Sub ListView1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListView1.DragDrop
        Try
            If Not BackgroundWorker1.IsBusy = True Then
                Dropped.Clear()
                For Each filename As String In e.Data.GetData(DataFormats.FileDrop)
                    If File.Exists(filename) Then
                        ' The extension test is case-insensitive because of ToLower, so ".SRT" is
                        ' added directly.
                        If filename.ToLower.EndsWith(".srt") = False Then
                            Dim result = MsgBox("This file is not in SubRip SRT format!" + vbNewLine + vbNewLine + _
                                                "Do you want to Convert it to SubRip format and add it?" + vbNewLine + vbNewLine + _
                                                "You can convert it back to it's original format" + vbNewLine + vbNewLine + _
                                                "by selecting the Output format in the right panel!", MsgBoxStyle.YesNo + MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "Confirmation")
                            If result = MsgBoxResult.Yes Then
                                Try
                                    Dim getSE As Byte() = My.Resources.SubtitleEdit
                                    ' The converter is written to the temp folder before each
                                    ' conversion and deleted afterwards.
                                    My.Computer.FileSystem.WriteAllBytes(My.Computer.FileSystem.SpecialDirectories.Temp & "\SubtitleEdit.exe", _
                                                                         getSE, False)
                                    Converted = False
                                    Me.Cursor = Cursors.WaitCursor
                                    Dim convertedProcess As New Process
                                    convertedProcess.StartInfo.FileName = My.Computer.FileSystem.SpecialDirectories.Temp & "\SubtitleEdit.exe"
                                    ' Every backslash in the argument string, including those in
                                    ' the file path, is doubled before it is passed to the
                                    ' converter.
                                    convertedProcess.StartInfo.Arguments = ("/convert """ & filename & """ SubRip  /overwrite").Replace("\", "\\")
                                    convertedProcess.StartInfo.WorkingDirectory = My.Computer.FileSystem.SpecialDirectories.Temp
                                    convertedProcess.StartInfo.RedirectStandardOutput = True
                                    convertedProcess.StartInfo.UseShellExecute = False
                                    convertedProcess.StartInfo.CreateNoWindow = True
                                    ' The handler is attached after Start but before
                                    ' BeginOutputReadLine. Output lines are only delivered once
                                    ' asynchronous reading begins, so none are lost. WaitForExit
                                    ' then blocks the form's thread until conversion ends.
                                    convertedProcess.Start()
                                    AddHandler convertedProcess.OutputDataReceived, AddressOf fileProcessOutputDataReceived
                                    convertedProcess.BeginOutputReadLine()
                                    convertedProcess.StartInfo.RedirectStandardInput = True
                                    convertedProcess.WaitForExit()
                                    Me.Cursor = Cursors.Default
                                    Try
                                        File.Delete(My.Computer.FileSystem.SpecialDirectories.Temp & "\SubtitleEdit.exe")
                                    Catch ex As Exception

                                    End Try
                                    If Converted = True Then
                                        Dim collection As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
                                        ' The converted file is the .srt in the source folder
                                        ' with the source base name; only that one is queued.
                                        collection = My.Computer.FileSystem.GetFiles(Path.GetDirectoryName(filename), FileIO.SearchOption.SearchTopLevelOnly, "*.srt")
                                        For Each element As String In collection
                                            If Path.GetFileNameWithoutExtension(element).Equals(Path.GetFileNameWithoutExtension(filename), StringComparison.OrdinalIgnoreCase) Then
                                                If File.Exists(element) Then
                                                    Dropped.Add(element)
                                                    Exit For
                                                Else
                                                    MsgBox("Cannot locate file!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "Error!")
                                                End If
                                            End If
                                        Next
                                    Else
                                        MsgBox("This file is not a valid subtitle format!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "Error!")
                                    End If
                                    Converted = False
                                Catch ex As Exception
                                    ' Any exception during conversion closes the whole form, not
                                    ' just this file's handling.
                                    MsgBox("Cannot convert file!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground, "Error!")
                                    Me.Close()
                                    Exit Sub
                                End Try
                            End If
                        Else
                            Dropped.Add(filename)
                        End If
                    End If
                Next
                ' Runs even when nothing was queued. DoWork then only disables the controls, and
                ' RunWorkerCompleted re-enables them if rows exist.
                BackgroundWorker1.RunWorkerAsync()
            End If
        Catch ex As Exception
            Converted = False
            MsgBox(ex.Message, MsgBoxStyle.MsgBoxSetForeground)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on a thread-pool thread for each output line. A line containing "done" sets Converted,
    ''' and a line containing "0 file(s) converted" clears it. Because the checks run in that order,
    ''' the later check wins on a line that matches both, and later lines override earlier ones.
    ''' </summary>
    Private Sub fileProcessOutputDataReceived(ByVal sender As Object, ByVal e As System.Diagnostics.DataReceivedEventArgs)
        Try
            If Not String.IsNullOrEmpty(e.Data) Then
                If BackgroundWorker1.CancellationPending = False Then
                    If e.Data.ToLower.Contains("done") Then
                        Converted = True
                    End If
                    If e.Data.ToLower.Contains("0 file(s) converted") Then
                        Converted = False
                    End If
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Maps the combo box text to an encoding, used both to read each input file and to write the
    ''' saved output. Unrecognised text falls back to Encoding.Default.
    ''' </summary>
    Function GetEncoding() As Encoding
        Select Case ComboBox_Encoding.Text
            Case "ASCII"
                Return Encoding.ASCII
            Case "BigEndianUnicode"
                Return Encoding.BigEndianUnicode
            Case "Default"
                Return Encoding.Default
            Case "Unicode"
                Return Encoding.Unicode
            Case "UTF32"
                Return Encoding.UTF32
            Case "UTF7"
                Return Encoding.UTF7
            Case "UTF8"
                Return Encoding.UTF8
            Case Else
                Return Encoding.Default
        End Select
    End Function
    ''' <summary>
    ''' Rewrites malformed arrows surrounded by spaces into " --&gt; " so the timing regexes match.
    ''' Example: "00:00:01,000 -&gt; 00:00:02,000" becomes "00:00:01,000 --&gt; 00:00:02,000".
    ''' Arrows without surrounding spaces are left as they are.
    ''' </summary>
    Function FixSeparator(ByVal lin As String) As String
        lin = lin.Replace(" - -> ", " --> ")
        lin = lin.Replace(" -> ", " --> ")
        lin = lin.Replace(" - > ", " --> ")
        lin = lin.Replace(" ->> ", " --> ")
        lin = lin.Replace(" -- > ", " --> ")
        lin = lin.Replace(" -->> ", " --> ")
        lin = lin.Replace(" ---> ", " --> ")
        Return lin
    End Function
    ''' <summary>
    ''' Returns the previous row's end time (column 2 of item NewSubtoJoin) plus the given cue time,
    ''' as "HH:mm:ss,fff". Example: end 00:01:30,500 plus cue 00:00:02,100 gives 00:01:32,600. In
    ''' manual mode the masked offset is added (plus) or subtracted (minus). Any exception,
    ''' including from Parse, returns the marker "Invalid Time!".
    ''' </summary>
    Function CombineTimes(ByVal h2, ByVal m2, ByVal s2, ByVal ms2)
        Try
            If IsManualEdit = False Then
                ' The previous row's end time is sliced at fixed positions, so it must be in
                ' "HH:mm:ss,fff" form with two-digit hours. Val reads only the leading digits of
                ' each slice.
                Dim h1 As Integer = Val(ListView1.Items(NewSubtoJoin).SubItems(2).Text.Trim(" "c).Substring(0, 2))
                Dim m1 As Integer = Val(ListView1.Items(NewSubtoJoin).SubItems(2).Text.Trim(" "c).Substring(3, 2))
                Dim s1 As Integer = Val(ListView1.Items(NewSubtoJoin).SubItems(2).Text.Trim(" "c).Substring(6, 2))
                Dim ms1 As Integer = Val(ListView1.Items(NewSubtoJoin).SubItems(2).Text.Trim(" "c).Substring(9, 3))
                Dim tspan1 As New TimeSpan(0, h1, m1, s1, ms1)
                Dim tspan2 As New TimeSpan(0, h2, m2, s2, ms2)
                ' The summed TimeSpan is printed, parsed back as a time of day, then formatted, so
                ' only the time-of-day part is kept.
                Dim datetmp3 As DateTimeOffset = DateTimeOffset.Parse((tspan1 + tspan2).ToString)
                Return datetmp3.ToString("HH:mm:ss,fff").Trim(" "c)
            Else
                Dim h11 As Integer = Val(ListView1.Items(NewSubtoJoin).SubItems(2).Text.Trim(" "c).Substring(0, 2))
                Dim m11 As Integer = Val(ListView1.Items(NewSubtoJoin).SubItems(2).Text.Trim(" "c).Substring(3, 2))
                Dim s11 As Integer = Val(ListView1.Items(NewSubtoJoin).SubItems(2).Text.Trim(" "c).Substring(6, 2))
                Dim ms11 As Integer = Val(ListView1.Items(NewSubtoJoin).SubItems(2).Text.Trim(" "c).Substring(9, 3))
                ' Plus mode adds the offset to the cue. Once NewSubtoJoin > 0 the offset is
                ' subtracted again, so only the file following row 0 gets it directly; later files
                ' inherit it through the shifted end time of the row before them. Example: offset
                ' 00:00:05:000, previous end 00:01:30,500 and cue 00:00:02,100 give 00:01:37,600.
                ' Each part is summed on its own, and TimeSpan normalises overflow, e.g. 900 + 200
                ' ms becomes 1.1 s.
                If IsPlus = True Then
                    Dim h22 As Integer = Val(GetMaskedText.Substring(0, 2)) + h2
                    Dim m22 As Integer = Val(GetMaskedText.Substring(3, 2)) + m2
                    Dim s22 As Integer = Val(GetMaskedText.Substring(6, 2)) + s2
                    Dim ms22 As Integer = Val(GetMaskedText.Substring(9, 3)) + ms2
                    Dim tspan1 As New TimeSpan(0, h11, m11, s11, ms11)
                    Dim tspan2 As New TimeSpan(0, h22, m22, s22, ms22)
                    If NewSubtoJoin > 0 Then
                        Dim tspan3 As New TimeSpan(0, Val(GetMaskedText.Substring(0, 2)), Val(GetMaskedText.Substring(3, 2)), Val(GetMaskedText.Substring(6, 2)), Val(GetMaskedText.Substring(9, 3)))
                        Dim datetmp3 As DateTimeOffset = DateTimeOffset.Parse((tspan1 + tspan2 - tspan3).ToString)
                        Return datetmp3.ToString("HH:mm:ss,fff").Trim(" "c)
                    Else
                        Dim datetmp3 As DateTimeOffset = DateTimeOffset.Parse((tspan1 + tspan2).ToString)
                        Return datetmp3.ToString("HH:mm:ss,fff").Trim(" "c)
                    End If
                ElseIf IsMinus = True Then
                    Dim h22 As Integer = h2 - Val(GetMaskedText.Substring(0, 2))
                    Dim m22 As Integer = m2 - Val(GetMaskedText.Substring(3, 2))
                    Dim s22 As Integer = s2 - Val(GetMaskedText.Substring(6, 2))
                    Dim ms22 As Integer = ms2 - Val(GetMaskedText.Substring(9, 3))
                    Dim tspan1 As New TimeSpan(0, h11, m11, s11, ms11)
                    Dim tspan2 As New TimeSpan(0, h22, m22, s22, ms22)
                    If NewSubtoJoin > 0 Then
                        Dim tspan3 As New TimeSpan(0, Val(GetMaskedText.Substring(0, 2)), Val(GetMaskedText.Substring(3, 2)), Val(GetMaskedText.Substring(6, 2)), Val(GetMaskedText.Substring(9, 3)))
                        Dim datetmp3 As DateTimeOffset = DateTimeOffset.Parse((tspan1 + tspan2 + tspan3).ToString)
                        Return datetmp3.ToString("HH:mm:ss,fff").Trim(" "c)
                    Else
                        Dim datetmp3 As DateTimeOffset = DateTimeOffset.Parse((tspan1 + tspan2).ToString)
                        Return datetmp3.ToString("HH:mm:ss,fff").Trim(" "c)
                    End If
                End If
            End If
        Catch ex As Exception
            Return "Invalid Time!"
        End Try
        ' Reached when manual mode is set but neither direction flag is, and the caller then
        ' receives Nothing.
        Return Nothing
    End Function
    ''' <summary>
    ''' Gives the next cue number: 1 plus the cue counts in column 3 of every row. Example: rows
    ''' with 120 and 95 cues give 216.
    ''' </summary>
    Function CombineNumbers()
        Dim tot As Integer = 1
        For ki As Integer = 0 To ListView1.Items.Count - 1 Step 1
            tot = tot + Val(ListView1.Items(ki).SubItems(3).Text)
        Next
        Return tot
    End Function
    Private Sub Button_Save_Click(sender As System.Object, e As System.EventArgs) Handles Button_Save.Click
        Try
            ' Saving needs at least two rows, since a single file has nothing to join with.
            If ListView1.Items.Count > 1 Then
                Dim SaveOutputFile As New SaveFileDialog
                With SaveOutputFile
                    If ComboBox_Format.Text = "SubRip (*.srt)" Then
                        .FileName = Path.GetFileNameWithoutExtension(ListView1.Items(0).Text) + "_Joined.srt"
                        .DefaultExt = ".srt"
                        .Filter = "SubRip (*.srt)|*.srt"
                        .OverwritePrompt = True
                        .RestoreDirectory = True
                        .SupportMultiDottedExtensions = False
                        .Title = "Save the Joined subtitles..."
                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                            ' SubRip output writes the preview text exactly as shown, in the
                            ' selected encoding.
                            My.Computer.FileSystem.WriteAllText(.FileName, TextBox_SubTexts.Text, False, GetEncoding)
                            MsgBox("File Saved!", MsgBoxStyle.Information, "Done!")
                        End If
                    Else
                        Dim outputFormat As String = ComboBox_Format.Text
                        ' Builds the converter's format name by removing the parenthesised pattern
                        ' and all whitespace. Example: "My Format (*.xyz)" becomes "MyFormat".
                        outputFormat = Regex.Replace(outputFormat, "[(](\*.+)$|\s+", "", RegexOptions.IgnoreCase)
                        ' Path.GetExtension on the combo text gives ".xyz)", and removing ")"
                        ' leaves ".xyz" for the default file name, extension and filter.
                        .FileName = Path.GetFileNameWithoutExtension(ListView1.Items(0).Text) + "_Joined" + Path.GetExtension(ComboBox_Format.Text).Replace(")", "")
                        .DefaultExt = Path.GetExtension(ComboBox_Format.Text).Replace(")", "")
                        .Filter = ComboBox_Format.Text + "|*" & Path.GetExtension(ComboBox_Format.Text).Replace(")", "")
                        .OverwritePrompt = True
                        .RestoreDirectory = True
                        .SupportMultiDottedExtensions = False
                        .Title = "Save the Joined subtitles..."
                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                            Try
                                Dim getSE As Byte() = My.Resources.SubtitleEdit
                                My.Computer.FileSystem.WriteAllBytes(My.Computer.FileSystem.SpecialDirectories.Temp & "\SubtitleEdit.exe", _
                                                                     getSE, False)
                                Converted = False
                                ' The joined SubRip text is written to the chosen name plus "_tmp"
                                ' and converted in place. The converter's output is then looked
                                ' for under the name without "_tmp".
                                Dim GetTempFile As String = .FileName & "_tmp"
                                My.Computer.FileSystem.WriteAllText(GetTempFile, TextBox_SubTexts.Text, False, GetEncoding)
                                Dim convertedProcess As New Process
                                convertedProcess.StartInfo.FileName = My.Computer.FileSystem.SpecialDirectories.Temp & "\SubtitleEdit.exe"
                                convertedProcess.StartInfo.Arguments = ("/convert """ & GetTempFile & """ " & outputFormat & "  /overwrite").Replace("\", "\\")
                                convertedProcess.StartInfo.WorkingDirectory = My.Computer.FileSystem.SpecialDirectories.Temp
                                convertedProcess.StartInfo.RedirectStandardOutput = True
                                convertedProcess.StartInfo.UseShellExecute = False
                                convertedProcess.StartInfo.CreateNoWindow = True
                                convertedProcess.Start()
                                AddHandler convertedProcess.OutputDataReceived, AddressOf fileProcessOutputDataReceived
                                convertedProcess.BeginOutputReadLine()
                                convertedProcess.StartInfo.RedirectStandardInput = True
                                convertedProcess.WaitForExit()
                                Try
                                    File.Delete(My.Computer.FileSystem.SpecialDirectories.Temp & "\SubtitleEdit.exe")
                                Catch ex As Exception
                                End Try
                                If Converted = True Then
                                    ' The temporary SubRip file is deleted only after a reported
                                    ' success. On failure it stays beside the chosen name.
                                    File.Delete(GetTempFile)
                                    If File.Exists(GetTempFile.Replace("_tmp", "")) Then
                                        MsgBox("File Saved!", MsgBoxStyle.Information, "Done!")
                                    Else
                                        MsgBox("Cannot locate file!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "Error!")
                                    End If
                                Else
                                    MsgBox("There was an error while converting file!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "Error!")
                                End If
                                Converted = False
                            Catch ex As Exception
                                MsgBox("Cannot convert file!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground, "Error!")
                                Exit Sub
                            End Try
                        End If
                    End If
                End With
            Else
                MsgBox("Please add at least two files to join!", MsgBoxStyle.Information, "Confirmation!")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground, "Error!")
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Converts the given file to SubRip with the bundled converter. On reported success it queues
    ''' a path built from the file's folder, its base name and the extension taken from the output
    ''' format combo box. Returns True whenever no exception occurs, even if the conversion itself
    ''' reported failure, and False only when an exception is caught.
    ''' </summary>
    Function SaveSubFormat(ByVal tmpfile As String) As Boolean
        Try
            Dim getSE As Byte() = My.Resources.SubtitleEdit
            My.Computer.FileSystem.WriteAllBytes(My.Computer.FileSystem.SpecialDirectories.Temp & "\SubtitleEdit.exe", getSE, False)
            Converted = False
            Dim convertedProcess As New Process
            convertedProcess.StartInfo.FileName = My.Computer.FileSystem.SpecialDirectories.Temp & "\SubtitleEdit.exe"
            convertedProcess.StartInfo.Arguments = ("/convert """ & tmpfile & """ SubRip  /overwrite").Replace("\", "\\")
            convertedProcess.StartInfo.WorkingDirectory = My.Computer.FileSystem.SpecialDirectories.Temp
            convertedProcess.StartInfo.RedirectStandardOutput = True
            convertedProcess.StartInfo.UseShellExecute = False
            convertedProcess.StartInfo.CreateNoWindow = True
            convertedProcess.Start()
            AddHandler convertedProcess.OutputDataReceived, AddressOf fileProcessOutputDataReceived
            convertedProcess.BeginOutputReadLine()
            convertedProcess.StartInfo.RedirectStandardInput = True
            convertedProcess.WaitForExit()
            Try
                File.Delete(My.Computer.FileSystem.SpecialDirectories.Temp & "\SubtitleEdit.exe")
            Catch ex As Exception
            End Try
            If Converted = True Then
                If File.Exists(Path.GetDirectoryName(tmpfile) & "\" & Path.GetFileNameWithoutExtension(tmpfile) + Path.GetExtension(ComboBox_Format.Text).Replace(")", "")) Then
                    Dropped.Add(Path.GetDirectoryName(tmpfile) & "\" & Path.GetFileNameWithoutExtension(tmpfile) + Path.GetExtension(ComboBox_Format.Text).Replace(")", ""))
                Else
                    MsgBox("Cannot locate file!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "Error!")
                End If
            Else
                MsgBox("There was an error while converting file!", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "Error!")
            End If
            Converted = False
            Return True
        Catch ex As Exception
            MsgBox("Cannot convert file!", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxSetForeground, "Error!")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Files are joined in queue order; each one's shift depends on the row added just before it.
    ''' The controls are read and changed on the form's own thread.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Controls are disabled first. Each Invoke waits for GetTimes to finish, so files are
        ' processed strictly in Dropped order and each sees the rows of the files before it.
        Me.Invoke(New MethodInvoker(AddressOf DisableControls))
        For index As Integer = 0 To Dropped.Count - 1 Step 1
            Me.Invoke(New Action(Of String)(AddressOf GetTimes), Dropped(index).ToString)
        Next
    End Sub
    ''' <summary>
    ''' Clears the manual-offset state so later drops and restores join without an offset. Save
    ''' stays disabled while any row shows the "Invalid Time!" marker.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        IsManualEdit = False
        GetMaskedText = ""
        IsPlus = False
        IsMinus = False
        EnableControls()
        If FindMySpecificStringInListView("Invalid Time!") = True Then
            Button_Save.Enabled = False
        End If
    End Sub
#Region "Find item on listview"
    ''' <summary>
    ''' Searches item and subitem text from row 0. An empty search string, or any error during the
    ''' search, yields False.
    ''' </summary>
    Public Function FindMySpecificStringInListView(ByVal searchString As String) As Boolean
        On Error Resume Next
        Dim FoundTheItem As Boolean = False
        If Not searchString = String.Empty Then
            Dim SearchResults As ListViewItem
            SearchResults = ListView1.FindItemWithText(searchString, True, 0)
            If Not SearchResults Is Nothing Then
                FoundTheItem = True
            Else
                FoundTheItem = False
            End If
        End If
        Return FoundTheItem
    End Function
#End Region
    ''' <summary>
    ''' The name and hash checks run first, and either can end the process before the form appears.
    ''' The combo boxes are preset to Default encoding and SubRip output, and the list view gets the
    ''' explorer visual style.
    ''' </summary>
    Private Sub SubtitleJoiner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        GetName()
        GetHash()
        Timer_FadeIn.Enabled = True
        ComboBox_Encoding.Text = "Default"
        ComboBox_Format.Text = "SubRip (*.srt)"
        VistaThemes.SetWindowTheme(ListView1.Handle, "explorer", Nothing)
        VistaThemes.SendMessage(ListView1.Handle, 4150, 65536, 65536)
    End Sub
    ''' <summary>
    ''' Files are exported and the license is checked only after the form is visible, so the license
    ''' dialog opens over it.
    ''' </summary>
    Private Sub EasySubtitlesJoiner_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ExportFiles()
        LoadLic()
    End Sub
#Region "Readme License"
    ''' <summary>
    ''' Shows the license dialog unless the .lic file under the user's application data folder
    ''' contains exactly "Accepted". If reading fails, the folder is created instead.
    ''' </summary>
    Sub LoadLic()
        StoreSettingsPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\EasySubtitlesJoiner\EasySubtitlesJoiner.lic"
        Try
            If My.Computer.FileSystem.FileExists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\EasySubtitlesJoiner\EasySubtitlesJoiner.lic") Then
                Dim results As String = My.Computer.FileSystem.ReadAllText(StoreSettingsPath)
                If results <> "Accepted" Then
                    ReadmeLic.StartPosition = FormStartPosition.CenterScreen
                    ReadLic()
                End If
            Else
                ReadmeLic.StartPosition = FormStartPosition.CenterScreen
                ReadLic()
            End If
        Catch ex As Exception
            My.Computer.FileSystem.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\EasySubtitlesJoiner")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the shared license dialog, enables Accept, relabels OK as Decline, and shows it
    ''' modally.
    ''' </summary>
    Sub ReadLic()
        Dim s As StringBuilder = New StringBuilder
        s.AppendLine("Easy Subtitles Joiner (EasySubsJoiner) Copyright (c) 2012 EVNEFEN")
        s.AppendLine("")
        s.AppendLine("PLEASE READ THIS DOCUMENT CAREFULLY BEFORE USING THE SOFTWARE:")
        s.AppendLine("")
        s.AppendLine("This software is released as freeware. You can freely use and distribute")
        s.AppendLine("exact copies of it without bundle it in your softwares.")
        s.AppendLine("If you distribute this software, you must include all files in the distribution package without any modification! including the readme.txt")
        s.AppendLine("")
        s.AppendLine("This software is provided ""AS IS"" without any warranty, either expressed")
        s.AppendLine("or implied, including, but not limited to, the implied warranties of")
        s.AppendLine("merchantability and fitness for a particular purpose. The author will not")
        s.AppendLine("be liable for any special, incidental, consequential or indirect damages")
        s.AppendLine("due to loss of data or any other reason.")
        s.AppendLine("")
        s.AppendLine("This Software is licensed to you without charge for use only upon the terms")
        s.AppendLine("of this licence, and EVNEFEN reserves all rights not expressly granted to you")
        s.AppendLine("EVNEFEN retains ownership of all copies of the Software.")
        s.AppendLine("")
        s.AppendLine("THE INSTALLATION AND THE USAGE OF THIS SOFTWARE MEAN THE ACCEPTANCE OF THESE")
        s.AppendLine("TERMS AND CONDITIONS OF THE LICENSE.")
        s.AppendLine("")
        ReadmeLic.Label_ReadMeLic.Text = s.ToString
        ReadmeLic.Button_Accept.Enabled = True
        ReadmeLic.Button_Accept.Visible = True
        ReadmeLic.Button_OK.Text = "Decline"
        ReadmeLic.Text = "License"
        ReadmeLic.ShowDialog()
    End Sub
#End Region
    ''' <summary>
    ''' Resets rows, preview text, offset, row pointer and manual state. The editing controls are
    ''' disabled because no rows remain.
    ''' </summary>
    Private Sub Button_Clear_Click(sender As System.Object, e As System.EventArgs) Handles Button_Clear.Click
        TextBox_SubTexts.Clear()
        ListView1.Items.Clear()
        MaskedTextBox1.Text = "000000000"
        NewSubtoJoin = 0
        Button_Save.Enabled = False
        IsManualEdit = False
        GetMaskedText = ""
        IsPlus = False
        IsMinus = False
        DisableControls()
    End Sub
    ''' <summary>
    ''' The button's arrow text is the only record of state. "-&gt;" widens the form to show the
    ''' preview text box, and "&lt;-" narrows it back.
    ''' </summary>
    Private Sub Button_ShowHide_Click(sender As System.Object, e As System.EventArgs) Handles Button_ShowHide.Click
        If Button_ShowHide.Text = "->" Then
            Button_ShowHide.Text = "<-"
            TextBox_SubTexts.Visible = True
            Me.Size = New Size(991, 277)
            Button_ShowHide.Location = New Size(945, 214)
            Button_About.Size = New Size(109, 23)
            Me.CenterToScreen()
        ElseIf Button_ShowHide.Text = "<-" Then
            Button_ShowHide.Text = "->"
            TextBox_SubTexts.Visible = False
            Me.Size = New Size(525, 277)
            Button_ShowHide.Location = New Size(479, 214)
            Button_About.Size = New Size(75, 23)
            Me.CenterToScreen()
        End If
    End Sub
    Private Sub Timer_FadeIn_Tick(sender As System.Object, e As System.EventArgs) Handles Timer_FadeIn.Tick
        FadeInForm(Me)
    End Sub
#Region "Fade In Main Form"
    ''' <summary>
    ''' Raises opacity by 0.05 per timer tick. The timer stops once opacity reads exactly 1.
    ''' </summary>
    Sub FadeInForm(ByVal frm As Form)
        frm.Opacity = 0.05 + frm.Opacity
        If frm.Opacity = 1 Then
            Timer_FadeIn.Enabled = False
        End If
    End Sub
#End Region
#Region "Fade Out when exit"
    ''' <summary>
    ''' Steps opacity from 0.9 down to 0.1 in tenths with 10 ms pauses, about 90 ms of blocking. The
    ''' i = 0 step is skipped by the check.
    ''' </summary>
    Private Sub SubtitleJoiner_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        For i As Integer = 90 To 0 Step -10
            If Not i < 10 Then
                Me.Opacity = i / 100
                Me.Refresh()
                Threading.Thread.Sleep(10)
            End If
        Next
    End Sub
#End Region
#Region "Restore original time"
    ''' <summary>
    ''' Rebuilds with no offset, because the manual flags were cleared when the last run completed.
    ''' With an empty list it only resets the offset box.
    ''' </summary>
    Private Sub Button_RestoreTime_Click(sender As System.Object, e As System.EventArgs) Handles Button_RestoreTime.Click
        If ListView1.Items.Count <= 0 Then
            MaskedTextBox1.Text = "000000000"
        End If
        ApplyManualEdit()
    End Sub
#End Region
#Region "MouseWheel Scroll Time"
    ''' <summary>
    ''' Wheel up adds 1 ms to the offset. Wheel down subtracts 1 ms unless the box already shows
    ''' zero, so the offset never goes below zero this way.
    ''' </summary>
    Private Sub MaskedTextBox1_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles MaskedTextBox1.MouseWheel
        If e.Delta > 0 Then
            ScrollUpTime()
        Else
            If MaskedTextBox1.Text <> "00:00:00:000" Then
                ScrollDownTime()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Parses the offset box at fixed positions, adds 1 ms and writes TimeSpan.ToString back. That
    ''' prints "00:00:01" when there is no fraction and seven fraction digits otherwise, e.g.
    ''' "00:00:00.0010000". Any error leaves the box as it was at that point.
    ''' </summary>
    Sub ScrollUpTime()
        On Error Resume Next
        Dim h As Integer = Val(MaskedTextBox1.Text.Substring(0, 2))
        Dim m As Integer = Val(MaskedTextBox1.Text.Substring(3, 2))
        Dim s As Integer = Val(MaskedTextBox1.Text.Substring(6, 2))
        Dim ms As Integer = Val(MaskedTextBox1.Text.Substring(9, 3))
        Dim tspan1 As New TimeSpan(0, h, m, s, ms)
        Dim tspan2 As New TimeSpan(0, 0, 0, 0, 1)
        Dim tspan3 As TimeSpan = tspan1 + tspan2
        MaskedTextBox1.Text = tspan3.ToString
        Dim datet As Integer = ms + 1
        If datet > 3 Then
            MaskedTextBox1.Text = tspan3.ToString & "000"
        End If
    End Sub
    ''' <summary>
    ''' Mirror of ScrollUpTime, subtracting 1 ms instead.
    ''' </summary>
    Sub ScrollDownTime()
        On Error Resume Next
        Dim h As Integer = Val(MaskedTextBox1.Text.Substring(0, 2))
        Dim m As Integer = Val(MaskedTextBox1.Text.Substring(3, 2))
        Dim s As Integer = Val(MaskedTextBox1.Text.Substring(6, 2))
        Dim ms As Integer = Val(MaskedTextBox1.Text.Substring(9, 3))
        Dim tspan1 As New TimeSpan(0, h, m, s, ms)
        Dim tspan2 As New TimeSpan(0, 0, 0, 0, 1)
        Dim tspan3 As TimeSpan = tspan1 - tspan2
        MaskedTextBox1.Text = tspan3.ToString
        Dim datet As Integer = ms - 1
        If datet < 1 Then
            MaskedTextBox1.Text = tspan3.ToString & "000"
        End If
    End Sub
    ''' <summary>
    ''' The + and - keys act like wheel up and wheel down.
    ''' </summary>
    Private Sub MaskedTextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MaskedTextBox1.KeyPress
        Select Case e.KeyChar
            Case "+"
                ScrollUpTime()
            Case "-"
                If MaskedTextBox1.Text <> "00:00:00:000" Then
                    ScrollDownTime()
                End If
        End Select
    End Sub
#End Region
    ''' <summary>
    ''' Reads one file and adds its row. The first file keeps its times and replaces the preview
    ''' text. Each later file is shifted after the previous row's end, renumbered from the running
    ''' cue total, and appended to the preview.
    ''' </summary>
    Sub GetTimes(filepath As String)
        On Error Resume Next
        If ListView1.Items.Count < 1 Then
            Dim txt As New TextBox
            Dim StartTime As String = ""
            Dim FirstTime As Integer = 0
            Dim EndTime As String = ""
            Dim TotalNumbers As Integer = 0
            txt.Text = My.Computer.FileSystem.ReadAllText(filepath, GetEncoding)
            Dim FullNewText As String = ""
            For Each line As String In txt.Lines()
                line = FixSeparator(line)
                FullNewText = FullNewText & line & vbCrLf
                If _regexTimeCodes.IsMatch(line) Or _regexTimeCodes2.IsMatch(line) Then
                    If _regexTime.Match(line).Success Then
                        If FirstTime = 0 Then
                            ' The start is the text before "-->" on the first timing line. The end
                            ' is overwritten on every timing line, so the last cue's end remains.
                            StartTime = line.Substring(0, line.IndexOf("-->")).Trim(" "c)
                            FirstTime += 1
                        End If
                        EndTime = _regexTime.Match(line).Value.Replace("-->", "").Trim(" "c)
                    End If
                End If
                If _regexTimeCodesNumbers.IsMatch(line) Then
                    TotalNumbers += 1
                End If
                ' DoEvents keeps the form responsive, because this loop runs on the form's own
                ' thread through Invoke.
                System.Windows.Forms.Application.DoEvents()
            Next
            AddToListView(filepath, StartTime, EndTime, TotalNumbers)
            TextBox_SubTexts.Text = FullNewText & vbCrLf
        Else
            Dim h11 As String = Nothing
            Dim m11, s11, ms11 As String
            Dim txt As New TextBox
            Dim d11 As String = ""
            Dim FirstTime As Integer = 0
            Dim EndTime11 As String = ""
            ' Numbers begins at the next free cue number, e.g. 216 after rows of 120 and 95 cues.
            Dim Numbers As Integer = CombineNumbers()
            txt.Text = My.Computer.FileSystem.ReadAllText(filepath, GetEncoding)
            Dim FullNewText As String = ""
            For Each line As String In txt.Lines()
                line = FixSeparator(line)
                If _regexTimeCodes.IsMatch(line) Or _regexTimeCodes2.IsMatch(line) Then
                    If _regexTime.Match(line).Success Then
                        ' The start time is sliced at fixed positions, which assumes two-digit
                        ' hours. The first pass only records the shifted first start and shifted
                        ' last end.
                        h11 = line.Trim(" "c).Substring(0, 2)
                        m11 = line.Trim(" "c).Substring(3, 2)
                        s11 = line.Trim(" "c).Substring(6, 2)
                        ms11 = line.Trim(" "c).Substring(9, 3)
                        If FirstTime = 0 Then
                            d11 = CombineTimes(h11, m11, s11, ms11).Trim(" ")
                            FirstTime += 1
                        End If
                        EndTime11 = CombineTimes(h11, m11, s11, ms11).ToString.Trim(" "c)
                    End If
                End If
                System.Windows.Forms.Application.DoEvents()
            Next
            ' The second pass rebuilds each timing line from its shifted start plus " --> " and
            ' its shifted end. For a non-empty line, Replace(line, x) simply yields x.
            For Each line As String In txt.Lines()
                line = FixSeparator(line)
                Dim h1, m1, s1, ms1 As String
                Dim text1 As String = ""
                Dim text2 As String = ""
                If _regexTimeCodes.IsMatch(line) Or _regexTimeCodes2.IsMatch(line) Then
                    Dim time1 As Match = Regex.Match(line, "^-?\d+:-?\d+:-?\d+[:,]-?\d+\s*-->|^\d+:\d+:\d+,\d+\s*-->", RegexOptions.Compiled)
                    If time1.Success Then
                        h1 = time1.Value.Trim(" "c).Substring(0, 2)
                        m1 = time1.Value.Trim(" "c).Substring(3, 2)
                        s1 = time1.Value.Trim(" "c).Substring(6, 2)
                        ms1 = time1.Value.Trim(" "c).Substring(9, 3)
                        text1 = line.Replace(line, CombineTimes(h1, m1, s1, ms1) & " --> ")
                    End If
                    Dim time2 As Match = Regex.Match(line, "-->\s*-?\d+:-?\d+:-?\d+[:,]-?\d+$|-->\s*\d+:\d+:\d+,\d+$", RegexOptions.Compiled)
                    If time2.Success Then
                        Dim h22, m22, s22, ms22 As String
                        h22 = time2.Value.Replace("-->", "").Trim(" "c).Substring(0, 2)
                        m22 = time2.Value.Replace("-->", "").Trim(" "c).Substring(3, 2)
                        s22 = time2.Value.Replace("-->", "").Trim(" "c).Substring(6, 2)
                        ms22 = time2.Value.Replace("-->", "").Trim(" "c).Substring(9, 3)
                        text2 = line.Replace(line, CombineTimes(h22, m22, s22, ms22))
                    End If
                    line = text1 + text2
                End If
                ' The end time is re-read from the rewritten line, so the row keeps the shifted
                ' end of the last cue.
                If _regexTime.Match(line).Success Then
                    EndTime11 = _regexTime.Match(line).Value.Replace("-->", "").Trim(" "c)
                End If
                If _regexTimeCodesNumbers.IsMatch(line) Then
                    ' Each index line is replaced by the running number, so this file's cues
                    ' continue as 216, 217 and onward in the example above.
                    line = line.Replace(line, Numbers)
                    Numbers += 1
                End If
                FullNewText = FullNewText & line & vbCrLf
                ' If the first shifted start is the marker, a row is added at once with both times
                ' set to the marker. The file's text is not appended, and NewSubtoJoin is not
                ' advanced.
                If d11 = "Invalid Time!" Then
                    d11 = "Invalid Time!"
                    EndTime11 = "Invalid Time!"
                    AddToListView(filepath, d11, EndTime11, Numbers - CombineNumbers())
                    Exit Sub
                End If
                System.Windows.Forms.Application.DoEvents()
            Next
            ' The cue count is Numbers minus CombineNumbers(), taken before this row is added,
            ' which equals the number of index lines renumbered in this file.
            AddToListView(filepath, d11, EndTime11, Numbers - CombineNumbers())
            TextBox_SubTexts.Text = TextBox_SubTexts.Text & vbCrLf & FullNewText
            ' Advancing the pointer makes the next file follow this row's end time.
            NewSubtoJoin = NewSubtoJoin + 1
        End If
    End Sub
    ''' <summary>
    ''' Columns are: 0 file name, 1 start, 2 end, 3 cue count, 4 full path. CombineTimes reads
    ''' column 2, CombineNumbers column 3, and ApplyManualEdit column 4.
    ''' </summary>
    Sub AddToListView(filepath, StartTime, EndTime, TotalNumbers)
        Dim item As ListViewItem = ListView1.Items.Add(Path.GetFileName(filepath))
        item.SubItems.Add(StartTime)
        item.SubItems.Add(EndTime)
        item.SubItems.Add(TotalNumbers)
        item.SubItems.Add(filepath)
    End Sub
    ''' <summary>
    ''' Re-queues the stored paths in their current row order and reports and drops any that no
    ''' longer exist. It then clears rows and preview and restarts the worker so all shifts are
    ''' recomputed from scratch.
    ''' </summary>
    Sub ApplyManualEdit()
        On Error Resume Next
        Dropped.Clear()
        TextBox_SubTexts.Clear()
        NewSubtoJoin = 0
        Button_Save.Enabled = False
        For index As Integer = 0 To ListView1.Items.Count - 1 Step 1
            If File.Exists(ListView1.Items(index).SubItems(4).Text) Then
                Dropped.Add(ListView1.Items(index).SubItems(4).Text)
            Else
                MsgBox("This file is not exists! and will be remove from the list!" + vbNewLine + vbNewLine + ListView1.Items(index).SubItems(4).Text, MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "Error!")
            End If
        Next
        ListView1.Items.Clear()
        Button_Save.Enabled = True
        BackgroundWorker1.RunWorkerAsync()
    End Sub
#Region "Set Later"
    ''' <summary>
    ''' Captures the offset text before the rebuild. The button stays disabled until EnableControls
    ''' runs after the rebuild completes.
    ''' </summary>
    Private Sub Button_Plus_Click(sender As System.Object, e As System.EventArgs) Handles Button_Plus.Click
        Button_Plus.Enabled = False
        IsManualEdit = True
        IsPlus = True
        GetMaskedText = MaskedTextBox1.Text
        ApplyManualEdit()
    End Sub
#End Region
#Region "Set Earlier"
    Private Sub Button_Minus_Click(sender As System.Object, e As System.EventArgs) Handles Button_Minus.Click
        Button_Minus.Enabled = False
        IsManualEdit = True
        IsMinus = True
        GetMaskedText = MaskedTextBox1.Text
        ApplyManualEdit()
    End Sub
#End Region
    Sub DisableControls()
        MaskedTextBox1.Enabled = False
        Button_RestoreTime.Enabled = False
        Button_Plus.Enabled = False
        Button_Minus.Enabled = False
        Button_Clear.Enabled = False
        Button_Save.Enabled = False
    End Sub
    ''' <summary>
    ''' Controls are enabled only when rows exist, so an empty list keeps editing and saving off.
    ''' </summary>
    Sub EnableControls()
        If ListView1.Items.Count > 0 Then
            MaskedTextBox1.Enabled = True
            Button_RestoreTime.Enabled = True
            Button_Plus.Enabled = True
            Button_Minus.Enabled = True
            Button_Clear.Enabled = True
            Button_Save.Enabled = True
        End If
    End Sub
    Private Sub Button_About_Click(sender As System.Object, e As System.EventArgs) Handles Button_About.Click
        About.ShowDialog()
    End Sub
    Private Sub Button_Donate_Click(sender As System.Object, e As System.EventArgs) Handles Button_Donate.Click
        Donate.ShowDialog()
    End Sub
End Class

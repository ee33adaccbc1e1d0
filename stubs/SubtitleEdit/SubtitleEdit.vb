' Stand-in for the outside subtitle editor that Easy Subtitles Joiner embeds and runs as
' "SubtitleEdit.exe /convert <file> <Format> /overwrite". It reads the cues of a SubRip or WebVTT
' file and writes them beside it as SubRip (.srt) or WebVTT (.vtt); it knows no other format.
Module SubtitleEdit
    Private ReadOnly TimeLine As New Regex("^\s*(?:(\d+):)?(\d+):(\d+)[,.:](\d+)\s*-->\s*(?:(\d+):)?(\d+):(\d+)[,.:](\d+)")

    Private Class Cue
        Public StartTime As TimeSpan
        Public EndTime As TimeSpan
        Public Text As New List(Of String)
    End Class

    Function Main(ByVal args As String()) As Integer
        If args.Length >= 3 AndAlso args(0).ToLower = "/convert" Then
            ' The caller doubles every backslash of the path.
            Dim source As String = args(1).Replace("\\", "\")
            Dim extension As String = Nothing
            Select Case args(2).ToLower
                Case "subrip"
                    extension = ".srt"
                Case "webvtt"
                    extension = ".vtt"
            End Select
            If extension IsNot Nothing AndAlso File.Exists(source) Then
                Dim cues As List(Of Cue) = ReadCues(File.ReadAllLines(source))
                If cues.Count > 0 Then
                    Dim target As String = Path.Combine(Path.GetDirectoryName(source), Path.GetFileNameWithoutExtension(source) & extension)
                    File.WriteAllText(target, WriteCues(cues, extension))
                    Console.WriteLine(source & " -> " & target & "... done")
                    Console.WriteLine("1 file(s) converted")
                    Return 0
                End If
            End If
        End If
        Console.WriteLine("0 file(s) converted")
        Return 1
    End Function

    ''' <summary>
    ''' A cue is a time line and the text lines up to the next blank line; numbers, identifiers
    ''' and headers before a time line are passed over.
    ''' </summary>
    Private Function ReadCues(ByVal lines As String()) As List(Of Cue)
        Dim cues As New List(Of Cue)
        Dim current As Cue = Nothing
        For Each line As String In lines
            Dim time As Match = TimeLine.Match(line)
            If time.Success Then
                current = New Cue With {.StartTime = ReadTime(time, 1), .EndTime = ReadTime(time, 5)}
                cues.Add(current)
            ElseIf line.Trim = "" Then
                current = Nothing
            ElseIf current IsNot Nothing Then
                current.Text.Add(line)
            End If
        Next
        Return cues
    End Function

    Private Function ReadTime(ByVal time As Match, ByVal first As Integer) As TimeSpan
        Return New TimeSpan(0, Val(time.Groups(first).Value), Val(time.Groups(first + 1).Value), Val(time.Groups(first + 2).Value), Val(time.Groups(first + 3).Value))
    End Function

    Private Function WriteCues(ByVal cues As List(Of Cue), ByVal extension As String) As String
        Dim text As New StringBuilder
        Dim separator As String = ","
        If extension = ".vtt" Then
            text.AppendLine("WEBVTT")
            text.AppendLine()
            separator = "."
        End If
        For index As Integer = 0 To cues.Count - 1
            If extension = ".srt" Then
                text.AppendLine((index + 1).ToString)
            End If
            text.AppendLine(WriteTime(cues(index).StartTime, separator) & " --> " & WriteTime(cues(index).EndTime, separator))
            For Each line As String In cues(index).Text
                text.AppendLine(line)
            Next
            text.AppendLine()
        Next
        Return text.ToString
    End Function

    Private Function WriteTime(ByVal time As TimeSpan, ByVal separator As String) As String
        Return String.Format("{0:00}:{1:00}:{2:00}{3}{4:000}", Math.Floor(time.TotalHours), time.Minutes, time.Seconds, separator, time.Milliseconds)
    End Function
End Module

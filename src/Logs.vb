' Keeps one append-only text log at LogDir joined to strLogFileName, and mirrors most entries into
' the progress form's txtLog box. Callers set LogDir and strLogFileName before any write. Every
' routine that writes to the file sends its text through IncrementCounters, so the shared
' ErrorCount and WarningCount tally entries that start with "error:" or "warning:". ClearLog
' resets both counters, and ShowFinishDialog reports them at the end of a run. DEBUG_LEVEL decides
' which leveled messages reach the file.
Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq
Imports System.Data.SqlClient
Imports AuthorIT.API.Commands
Imports AuthorIT.API.Services
Imports AuthorIT.API.Query
Imports AuthorIT.API.Dto
Imports AuthorIT.API.Enums

Public Module Logs
    ''' <summary>
    ''' Threshold for WriteLogDebug: a message whose level is at or below this goes to file and
    ''' screen, and at 0 the level 1 messages still reach the screen only.
    ''' </summary>
    Public DEBUG_LEVEL As Object = 1

    ''' <summary>
    ''' Running totals since the last ClearLog, read by ShowFinishDialog.
    ''' </summary>
    Public ErrorCount As Integer = 0
    Public WarningCount As Integer = 0

    Public strLogFileName As String
    Public LogDir As String

    ''' <summary>
    ''' Plain concatenation with no separator added, so LogDir needs its trailing backslash: "logs\"
    ''' and "run.txt" give "logs\run.txt". The parameter hides the module field, so callers pass the
    ''' field in.
    ''' </summary>
    Public Function FullLogFileName(strLogFileName As String)
        Return LogDir + strLogFileName
    End Function

    Public Sub ClearLog()
        ' Creating the folder first lets the later WriteAllText calls succeed on first use.
        If My.Computer.FileSystem.DirectoryExists(LogDir) = False Then
            My.Computer.FileSystem.CreateDirectory(LogDir)
        End If
        If My.Computer.FileSystem.FileExists(FullLogFileName(strLogFileName)) Then
            My.Computer.FileSystem.DeleteFile(FullLogFileName(strLogFileName), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
        End If
        ErrorCount = 0
        WarningCount = 0
        ' Blanks the on-screen copy too, so the screen and the file start the new run together.
        General.ProgressForm.txtLog.Text = ""
    End Sub

    ''' <summary>
    ''' DaysOld compares whole dates. With DaysOld 7 on the 10th the cutoff is the 3rd, so a file
    ''' last written on the 3rd or earlier is deleted. SizeLimit is in megabytes: 5 means more than
    ''' 5,242,880 bytes.
    ''' </summary>
    Public Sub ClearOldAndLargeLog(DaysOld As Integer, SizeLimit As Integer)
        'if the log is greater than X mb or older than Y days, then clear it
        If My.Computer.FileSystem.DirectoryExists(LogDir) = False Then
            My.Computer.FileSystem.CreateDirectory(LogDir)
        End If
        If My.Computer.FileSystem.FileExists(FullLogFileName(strLogFileName)) Then
            Dim fi As FileInfo = New FileInfo(FullLogFileName(strLogFileName))
            Dim datecutoff As Date = Date.Now.AddDays(DaysOld * -1)
            If fi.LastWriteTime.Date <= datecutoff.Date Then
                'if log was last written x or more days ago
                My.Computer.FileSystem.DeleteFile(FullLogFileName(strLogFileName), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
            Else
                'log file is newer...
                If fi.Length > SizeLimit * 1024 * 1024 Then
                    My.Computer.FileSystem.DeleteFile(FullLogFileName(strLogFileName), FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                End If
            End If
        End If
    End Sub

    Public Sub WriteLogDebug(ByVal DebugLevel As Integer, ByVal strText As String)

        ' A message above the threshold is dropped, except that at DEBUG_LEVEL 0 a level 1 message
        ' still goes to the screen.
        If DebugLevel <= DEBUG_LEVEL Then
            WriteLog(strText)
        ElseIf (DEBUG_LEVEL = 0) And (DebugLevel = 1) Then
            'if debug level is 0 then only write to screen for DebugLevel = 1
            IncrementCounters(strText)
            ' The screen-only path still counts errors and warnings, so the totals match what the
            ' user saw.
            General.ProgressForm.txtLog.AppendText(Now.ToShortTimeString & vbTab & strText & vbNewLine)
        End If
    End Sub

    Public Sub WriteLogDebugWithException(ByVal DebugLevel As Integer, ByVal strText As String, ByVal ex As Exception)

        If DebugLevel <= DEBUG_LEVEL Then
            WriteLog(strText)
            ' The stack trace becomes its own timestamped entry; the screen-only branch below
            ' shows only the text.
            WriteLog(ex.StackTrace)
        ElseIf (DEBUG_LEVEL = 0) And (DebugLevel = 1) Then
            'if debug level is 0 then only write to screen for DebugLevel = 1
            IncrementCounters(strText)
            General.ProgressForm.txtLog.AppendText(Now.ToShortTimeString & vbTab & strText & vbNewLine)
        End If
    End Sub

    Public Sub WriteLog(ByVal strText As String)
        ' Any exception is swallowed. If the file write fails, the counters and screen for that
        ' entry are also skipped, because they come after it.
        Try
            ' The file gets a full sortable timestamp; the screen gets only the short time.
            My.Computer.FileSystem.WriteAllText(FullLogFileName(strLogFileName), Now.ToString("yyyy-MM-dd HH:mm:ss") & ": " & strText & vbNewLine, True)
            IncrementCounters(strText)
            If General.ProgressForm IsNot Nothing Then
                General.ProgressForm.txtLog.AppendText(Now.ToShortTimeString & vbTab & strText & vbNewLine)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub WriteLogNoTime(ByVal strText As String)

        My.Computer.FileSystem.WriteAllText(FullLogFileName(strLogFileName), strText & vbNewLine, True)
        IncrementCounters(strText)
        General.ProgressForm.txtLog.AppendText(strText & vbNewLine)
    End Sub

    Public Sub WriteLogNoScreen(ByVal strText As String)

        My.Computer.FileSystem.WriteAllText(FullLogFileName(strLogFileName), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & strText & vbNewLine, True)
        IncrementCounters(strText)
    End Sub

    ''' <summary>
    ''' Returns strLogText with a newline separator (none when it is empty), then the current time
    ''' and the new text: "" plus "done" gives "&lt;now&gt;: done". It writes nothing to the file
    ''' and leaves the counters as they are.
    ''' </summary>
    Public Function AppendLog(ByVal strLogText As String, ByVal strAppendText As String) As String
        If strLogText <> "" Then
            strLogText = strLogText + vbNewLine
        End If
        AppendLog = strLogText & Now & ": " & strAppendText

        General.ProgressForm.txtLog.AppendText(FullLogFileName(strLogFileName) & vbNewLine)
    End Function

    Public Sub WriteLogNoScrenNoTime(ByVal strText As String)
        My.Computer.FileSystem.WriteAllText(FullLogFileName(strLogFileName), strText & vbNewLine, True)
        IncrementCounters(strText)
    End Sub


    ''' <summary>
    ''' Case-insensitive prefix test: "Error: missing style" counts as an error and "WARNING:x" as a
    ''' warning. Mid returns a shorter string for short text, so short input never matches.
    ''' </summary>
    Private Sub IncrementCounters(ByVal strText As String)
        If Mid(strText, 1, 6).ToLower = "error:" Then
            ErrorCount = ErrorCount + 1
        ElseIf Mid(strText, 1, 8).ToLower = "warning:" Then
            WarningCount = WarningCount + 1
        End If
    End Sub

    Public Sub ShowFinishDialog(ByVal strMessage As String)
        Dim s As Object
        ' These summary lines start with "Number", not a prefix, so logging them does not change
        ' the counts they report.
        Logs.WriteLogDebug(1, "Number of Errors: " & CStr(ErrorCount))
        Logs.WriteLogDebug(1, "Number of Warnings: " & CStr(WarningCount))
        If strMessage = "" Then
            s = sysvars.APP_NAME & " has finished."
        Else
            s = strMessage
        End If
        s = s & vbNewLine & vbNewLine & "Errors: " & ErrorCount & vbNewLine & "Warnings: " & WarningCount

        MsgBox(s, MsgBoxStyle.OkOnly, sysvars.APP_NAME)
    End Sub

End Module

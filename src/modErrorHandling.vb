' Keeps an in-memory debug log and turns exceptions into diagnostic reports. dbg appends
' timestamped lines to the shared gDebugLog string. handleError builds a plain-text report through
' uGetDetail, which includes that log, and shows it in DialogError. uGetDiagnostics renders
' environment facts, settings, the log, account text and wrapper counts as HTML tables. uLogRecord
' appends one tilde-separated line to a file under gUserAppPath. Each routine traps failures in
' its own body, either with On Error or with a Catch that returns what was built so far.
Imports System.IO

Module modErrorHandling

    Public Sub dbg(ByVal message As String)
        'debug log is written in memory - appended with each call
        'when an error occurs the log is appended to the Description property of dialog Error
        On Error GoTo L0

        ' Each call adds one line stamped to the millisecond and ending in vbNewLine, which
        ' uGetDiagnostics later splits on. Any failure jumps to L0 and the message is dropped
        ' without notice.
        gDebugLog = gDebugLog + Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") + "   " + message + vbNewLine
L0:
    End Sub


    ''' <summary>
    ''' pobject and pproc name the failing class and routine, and paddtl carries extra context such
    ''' as the input text; all three appear in the report.
    ''' </summary>
    Public Sub handleError(ByVal e As Exception, ByVal pobject As String, ByVal pproc As String, Optional ByVal paddtl As String = "")
        'a generic routine to handle exceptions
        'present error dialog with details but skip sending log to the server
        On Error GoTo L0

        ' If creating, filling or showing the dialog fails, On Error sends control to L0, which
        ' falls back to a plain message box with no details.
        Dim lDialogError As New DialogError
        lDialogError.txtDetail.Text = uGetDetail(pobject, pproc, e.ToString, paddtl, e)
        lDialogError.labError.Text = e.Message
        ' ShowDialog is modal, so the caller's Catch block, including its Return, waits until the
        ' user closes the dialog.
        lDialogError.ShowDialog()
        Exit Sub

L0:
        'even the error dialog fails.
        MsgBox("Exception encountered.  Notify Support", MsgBoxStyle.OkOnly, "Ralsarex")
    End Sub

    ''' <summary>
    ''' Builds the report line by line in rString. The Catch returns whatever was built, so a
    ''' failure part way through, such as a Nothing e.Source, yields a truncated report. A failure
    ''' on the first line leaves just "ERROR".
    ''' </summary>
    Private Function uGetDetail(ByVal pobject As String, ByVal pproc As String, ByVal pdetail As String, ByVal paddtl As String, ByVal e As Exception) As String

        Dim rString As String = "ERROR"

        Try

            ' Labels get one or two tabs depending on their length, so the values line up when the
            ' text is viewed in a fixed-width font.
            rString = "Date and Time: " + vbTab + vbTab + Now.ToString("yyyy-MM-dd HH:mm:ss") + " (" + gTimeZone + ")" + vbNewLine
            rString += "Machine Name: " + vbTab + vbTab + Environment.MachineName + vbNewLine
            rString += "Computer Info: " + vbTab + vbTab + My.Computer.Info.OSFullName + vbNewLine
            rString += "Operating System: " + vbTab + Environment.OSVersion.ToString + vbNewLine
            rString += "Current User: " + vbTab + vbTab + Environment.UserName + vbNewLine + vbNewLine

            rString += "Application Name: " + vbTab + My.Application.Info.ProductName + vbNewLine
            rString += "Application Version: " + vbTab + My.Application.Info.Version.ToString + vbNewLine
            rString += "Outlook Version: " + vbTab + Globals.ThisAddIn.Application.Version + vbNewLine
            rString += "Processor: " + vbTab + vbTab + Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE") + vbNewLine + vbNewLine

            rString += "Exception Source: " + vbTab + e.Source.ToString + vbNewLine
            rString += "Exception Type: " + vbTab + e.GetType.ToString + vbNewLine
            rString += "Exception Error: " + vbTab + e.Message + vbNewLine + vbNewLine

            rString += "Object: " + vbTab + vbTab + pobject + vbNewLine
            rString += "Procedure: " + vbTab + vbTab + pproc + vbNewLine + vbNewLine

            rString += "Exception Details:" + vbNewLine + "------------------------" + vbNewLine + pdetail + vbNewLine

            ' The additional-info and log sections are added only when non-empty, so a report
            ' without them ends after the exception details.
            If paddtl <> "" Then
                rString += vbNewLine + "Additional Info: " + vbNewLine + "--------------------" + vbNewLine + paddtl + vbNewLine
            End If

            If gDebugLog <> "" Then
                rString += vbNewLine + "Log Entries: " + vbNewLine + "--------------------" + vbNewLine + gDebugLog
            End If

            Return rString

        Catch ex As Exception
            Return rString
        End Try
    End Function


    ''' <summary>
    ''' Produces an HTML fragment for a message body. Most values from the environment, settings and
    ''' log pass through uEncodeXML before they enter a cell. On any exception it returns the markup
    ''' built so far, which can end inside an open table.
    ''' </summary>
    Public Function uGetDiagnostics() As String

        Dim rString As String = "", i As Integer, vTmp As String, msgs() As String
        Try

            rString = "<p class=MsoNormal><br>"

            'Misc
            rString += "<table border='1' cellpadding='2' style='font-family:calibri; font-size:14px; background-color:#EFF0F1;'>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Date and Time</td><td>" + Now.ToString("yyyy-MM-dd HH:mm:ss") + "  (" + uEncodeXML(gTimeZone) + ")</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Computer Info</td><td>" + uEncodeXML(My.Computer.Info.OSFullName) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Operating System</td><td>" + uEncodeXML(Environment.OSVersion.ToString) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Application Version</td><td>" + uEncodeXML(My.Application.Info.ProductName) + "  " + uEncodeXML(My.Application.Info.Version.ToString) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Outlook Version</td><td>" + uEncodeXML(Globals.ThisAddIn.Application.Version) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Outlook Bitness</td><td>" + uEncodeXML(uGetOutlookBitness()) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Processor</td><td>" + uEncodeXML(Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Ralsarex Install</td><td>" + uEncodeXML(uGetRalsarexInstall()) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Parameters</td><td>" + uEncodeXML(gUserHostName) + " ~ " + uEncodeXML(gUserScheme) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Time-out (ms)</td><td>" + uEncodeXML(gRequestTimeout) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Insert Tracking Image</td><td>" + uEncodeXML(gInsertImage.ToString) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Tracking On - Default</td><td>" + uEncodeXML(gTrackON.ToString) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>CRM On - Default</td><td>" + uEncodeXML(gCrmON.ToString) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Bypass Proxy</td><td>" + uEncodeXML(gBypassProxy.ToString) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Show tracking off for CRM sync Dialog</td><td>" + uEncodeXML(gShowCRMSync.ToString) + "</td></tr>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Show links already tracked Dialog</td><td>" + uEncodeXML(gShowTrackedLinks.ToString) + "</td></tr>"
            rString += "</table><br>"

            'log
            If gDebugLog <> "" Then

                rString += "<table border='1' cellpadding='2' style='font-family:calibri; font-size:14px;'>"
                rString += "<tr><td style='color:#948A54;font-weight:bold;'>Log Entries:</td></tr>"

                ' Blank pieces are found by testing the trimmed text, but the untrimmed piece is
                ' what gets encoded, so whitespace around a log entry carries into its cell.
                msgs = gDebugLog.Split(vbNewLine)
                For i = 0 To msgs.Length - 1
                    vTmp = msgs(i).Trim
                    If vTmp = "" Then
                        'skip blank lines
                    Else
                        rString += "<tr><td>" + uEncodeXML(msgs(i)) + "</td></tr>"
                    End If
                Next

                rString += "</table>"

            End If

            'current user
            rString += "<table border='1' cellpadding='2' style='font-family:calibri; font-size:14px;'>"

            ' A line that reads exactly "Account:" after trimming becomes a bold header row. Every
            ' other non-blank line of the account text becomes a plain row.
            Dim lAccount As String = GetAccountInfo()

            msgs = lAccount.Split(vbNewLine)
            For i = 0 To msgs.Length - 1
                vTmp = msgs(i).Trim
                If vTmp = "" Then
                    'skip blank lines
                Else
                    If vTmp = "Account:" Then
                        rString += "<tr><td style='color:#948A54;font-weight:bold;'>" + uEncodeXML(msgs(i)) + "</td></tr>"
                    Else
                        rString += "<tr><td>" + uEncodeXML(msgs(i)) + "</td></tr>"
                    End If

                End If
            Next

            rString += "</table>"

            'wrapper stats
            rString += "<table border='1' cellpadding='2' style='font-family:calibri; font-size:14px;'>"
            rString += "<tr><td style='color:#948A54;font-weight:bold;'>Wrappers:</td></tr>"
            ' Numbers are appended directly without uEncodeXML. They show how many entries each
            ' wrapper collection holds when the diagnostics are built.
            rString += "<tr><td>Inspector Wrappers: " & ThisAddIn.my_Windows.Count() & "</td></tr>"
            rString += "<tr><td>Inline Wrappers: " & ThisAddIn.my_InlineWindows.Count() & "</td></tr>"
            rString += "</table>"

            rString += "</p>"

            Return rString

        Catch ex As Exception
            Return rString
        End Try
    End Function


    ''' <summary>
    ''' Writes one record per call. Any failure, including a folder that cannot be created or
    ''' written, jumps to L0 and is dropped.
    ''' </summary>
    Public Sub uLogRecord(ByVal code As String, ByVal message As String, ByVal pobject As String, ByVal pproc As String, ByVal paddtl As String)
        'write an entry to the historical log file
        On Error GoTo L0

        ' The file path below is gUserAppPath joined directly to gLogFilename with no separator
        ' added, so gUserAppPath must end with one. The folder is created when absent, and the
        ' writer opens the file in append mode, creating it if needed.
        If Not Directory.Exists(gUserAppPath) Then
            Directory.CreateDirectory(gUserAppPath)
        End If

        'create a file if needed
        Dim sw As New StreamWriter(gUserAppPath + gLogFilename, True, System.Text.Encoding.ASCII)

        ' The product name, a millisecond timestamp and the five parameters are each followed by
        ' "~", so a tilde inside a field makes the line ambiguous to split. ASCII encoding writes
        ' any non-ASCII character as a question mark.
        sw.WriteLine("Ralsarex" + "~" + Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") + "~" + code + "~" + message + "~" + pobject + "~" + pproc + "~" + paddtl + "~")
        sw.Close()
L0:

    End Sub

 
End Module

'-----------------------------------------------------------------------+
'  機能  : トレースログ(TraceLog.txt)への書込み                        |
'-----------------------------------------------------------------------+
Public Module modTraceLog

    Public Sub WriteTraceLog(ByVal aText As String)
        Dim aPath As String = System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "TraceLog.txt")
        ' Appends one timestamped line per call to TraceLog.txt, creating it if absent.
        System.IO.File.AppendAllText(aPath, Now.ToString("yyyy/MM/dd HH:mm:ss") & " " & aText & vbCrLf, System.Text.Encoding.UTF8)
    End Sub

    Public Sub WriteTraceLog(ByVal funcnm As String, ByVal ex As Exception)
        ' Logs the caller name, message and stack trace as one entry.
        WriteTraceLog(funcnm & " " & ex.Message & vbCrLf & ex.StackTrace)
    End Sub

End Module

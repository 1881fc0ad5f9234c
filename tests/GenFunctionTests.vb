Imports Cylaza.Sysatro.CAS.Core

Public Class GenFunctionTests
    <Fact>
    Public Sub AddToLogFileAppendsItsLine()
        Dim logFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "ErrorLog.txt")
        Dim first = "first " & Guid.NewGuid().ToString()
        Dim second = "second " & Guid.NewGuid().ToString()
        Call New GenFunction().AddToLogFile(first, New InvalidOperationException("broken"), "one", "two")
        Call New GenFunction().AddToLogFile(second, Nothing, "", "")
        Dim text = File.ReadAllText(logFile)
        ' The first line must hold the message, the exception text and both details joined by " |
        ' ", and end in a newline before the second message. The GUIDs in the messages keep older
        ' log lines from matching.
        Assert.Matches(Regex.Escape(first) & ".*broken.*one \| two\r?\n.*" & Regex.Escape(second), text)
    End Sub
End Class

' Starts the clock stand-in of stubs/ (its dll named by CLOCK_STANDIN, set by stubs/run) on a
' port of its own, keeps the lines it prints and hands it lines to send.
Public Class StandIn
    Implements IDisposable

    Public ReadOnly Port As String
    Private ReadOnly process As Process
    Private ReadOnly lines As New List(Of String)

    Public Sub New(settings As String, port As String)
        Me.Port = port
        Dim info As New ProcessStartInfo("dotnet", """" & Environment.GetEnvironmentVariable("CLOCK_STANDIN") & """ " & settings & " " & port)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardInput = True
        process = Process.Start(info)
        AddHandler process.OutputDataReceived, Sub(s, e)
                                                   If e.Data IsNot Nothing Then SyncLock lines : lines.Add(e.Data) : End SyncLock
                                               End Sub
        process.BeginOutputReadLine()
        Assert.True(Pump(Function() File.Exists(port), 20), "the stand-in did not start on " & port)
    End Sub

    Public Function Printed(line As String) As Boolean
        SyncLock lines
            Return lines.Contains(line)
        End SyncLock
    End Function

    Public Sub Send(line As String)
        process.StandardInput.WriteLine(line)
        process.StandardInput.Flush()
    End Sub

    ' Runs the window's messages, and so its timer, until done is true or the time is up.
    Public Shared Function Pump(done As Func(Of Boolean), seconds As Integer) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until done()
            If Date.Now > until Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        process.Kill()
        process.WaitForExit()
        File.Delete(Port)
    End Sub
End Class

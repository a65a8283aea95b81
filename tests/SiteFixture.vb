''' <summary>
''' README と同じ start.sh でサイトを起動し、終了時にそのプロセスを止める
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    Public Const Url As String = "http://127.0.0.1:8090/Default.aspx"
    Public ReadOnly Client As New HttpClient
    Private ReadOnly site As Process

    Public Sub New()
        ' The path is four levels up from the test output folder, where start.sh is expected.
        Dim root As String = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "..", "..", "..", ".."))
        site = Process.Start("bash", {Path.Combine(root, "start.sh"), "8090"})
        ' The site is polled once a second, at most 180 times. A refused connection surfaces from
        ' .Result as AggregateException and counts as not started yet.
        For i As Integer = 1 To 180
            Try
                If Client.GetAsync(Url).Result.IsSuccessStatusCode Then Return
            Catch ex As AggregateException
            End Try
            Threading.Thread.Sleep(1000)
        Next
        ' The process is stopped here because a constructor that throws leaves no fixture for
        ' Dispose to be called on.
        Dispose()
        Throw New TimeoutException("サイトが起動しません: " & Url)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", site.Id.ToString()).WaitForExit()
        site.WaitForExit()
    End Sub
End Class

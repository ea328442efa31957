Imports System.Net.Http

''' <summary>
''' Starts the site with ./start, as the README does, waits until the page answers, and stops the
''' whole process group of the start script after the tests.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    Public Const PageUrl As String = "http://127.0.0.1:8080/error/multipletabs.aspx"
    Public ReadOnly Client As New HttpClient()
    Private ReadOnly site As Process

    Public Sub New()
        Dim root = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
        site = Process.Start(New ProcessStartInfo("setsid", "./start") With {.WorkingDirectory = root, .UseShellExecute = False})
        Dim deadline = DateTime.Now.AddMinutes(5)
        Do
            Try
                If Client.GetAsync(PageUrl).Result.IsSuccessStatusCode Then Return
            Catch ex As AggregateException
            End Try
            If site.HasExited OrElse DateTime.Now > deadline Then
                Dispose()
                Throw New Exception("The site did not start.")
            End If
            Threading.Thread.Sleep(1000)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", "-TERM -- -" & site.Id).WaitForExit()
    End Sub
End Class

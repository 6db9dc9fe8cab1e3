' Stand-in for the office phone system's web server. It serves the call log file that it is given at
' http://127.0.0.1:8484/download_cdr/cdr_log, read anew for each request, until it is stopped.
' Usage: mono PhoneSystem.exe <call log file>
Imports System.Net

Module Program

    Sub Main(ByVal args As String())
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:8484/")
        listener.Start()
        Console.WriteLine("Serving " & args(0) & " at http://127.0.0.1:8484/download_cdr/cdr_log")
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim response As HttpListenerResponse = context.Response
            If context.Request.Url.AbsolutePath = "/download_cdr/cdr_log" Then
                Dim body As Byte() = IO.File.ReadAllBytes(args(0))
                response.ContentType = "text/plain"
                response.ContentLength64 = body.Length
                If context.Request.HttpMethod <> "HEAD" Then response.OutputStream.Write(body, 0, body.Length)
            Else
                response.StatusCode = 404
            End If
            response.Close()
        Loop
    End Sub
End Module

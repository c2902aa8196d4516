''' <summary>
''' Stand-in for the support service that frmEmail's OK posts to (appSettings SupportEmailUrl): it
''' listens on the loopback prefix given as its argument, e.g. http://127.0.0.1:8765/support/, and for
''' each POST writes the received text to standard output and answers 200.
''' </summary>
Module Program

    Sub Main(ByVal args() As String)
        Dim listener As New HttpListener()
        listener.Prefixes.Add(args(0))
        listener.Start()
        Do
            Dim context = listener.GetContext()
            If context.Request.HttpMethod = "POST" Then
                Using reader As New StreamReader(context.Request.InputStream, context.Request.ContentEncoding)
                    Console.WriteLine(reader.ReadToEnd())
                End Using
                context.Response.StatusCode = 200
            Else
                context.Response.StatusCode = 405
            End If
            context.Response.Close()
        Loop
    End Sub

End Module

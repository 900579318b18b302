' Stand-in for the maker's licence server, which can't be had here. It listens on the address of
' Transliter's licence_server setting (or the one given as its argument), prints what it is
' asked, and refuses every e-mail and serial: it never answers "valid".
Module Program
    Sub Main(args As String())
        Dim listener As New Net.HttpListener()
        listener.Prefixes.Add(If(args.Length > 0, args(0), "http://localhost:8420/"))
        listener.Start()
        Console.WriteLine("licence server stand-in listening")
        Do
            Dim context As Net.HttpListenerContext = listener.GetContext()
            Console.WriteLine("asked: " & context.Request.Url.Query)
            Dim answer As Byte() = Text.Encoding.UTF8.GetBytes("refused")
            context.Response.OutputStream.Write(answer, 0, answer.Length)
            context.Response.Close()
        Loop
    End Sub
End Module

' Stand-in for the ValleRex build server (desktop.php), which can't be reached from here. It
' signs in only the one account named on its command line, keeps each uploaded project file in
' a folder and answers with text computed from what it received; it builds no app.
' Usage: BuildServer.exe PORT EMAIL PASSWORD [FOLDER]
Module Program
    Sub Main(ByVal args As String())
        Dim folder As String = If(args.Length > 3, args(3), "uploads")
        IO.Directory.CreateDirectory(folder)
        Dim listener As New Net.HttpListener()
        listener.Prefixes.Add("http://localhost:" & args(0) & "/desktop.php/")
        listener.Start()
        Console.WriteLine("Listening on http://localhost:" & args(0) & "/desktop.php")
        Do
            Dim context As Net.HttpListenerContext = listener.GetContext()
            Dim reply As String
            Try
                reply = Answer(context.Request, args(1), args(2), folder)
            Catch ex As Exception
                context.Response.StatusCode = 400
                reply = "Bad request: " & ex.Message
            End Try
            Console.WriteLine(reply)
            Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(reply)
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

    ' Reads the multipart form; Latin-1 maps each byte to one character, so the file survives.
    Function Answer(ByVal request As Net.HttpListenerRequest, ByVal login As String, ByVal pass As String, ByVal folder As String) As String
        Dim latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
        Dim body As String = New IO.StreamReader(request.InputStream, latin1).ReadToEnd()
        Dim boundary As String = "--" & request.ContentType.Substring(request.ContentType.IndexOf("boundary=") + 9)
        Dim fields As New Dictionary(Of String, String)
        Dim fileName As String = ""
        For Each part As String In body.Split({boundary}, StringSplitOptions.None)
            Dim headerEnd As Integer = part.IndexOf(vbCrLf & vbCrLf)
            If headerEnd < 0 Then Continue For
            Dim headers As String = part.Substring(0, headerEnd)
            Dim file As Match = Regex.Match(headers, "filename=""([^""]*)""")
            If file.Success Then fileName = IO.Path.GetFileName(file.Groups(1).Value)
            fields(Regex.Match(headers, " name=""([^""]*)""").Groups(1).Value) = part.Substring(headerEnd + 4, part.Length - headerEnd - 6)
        Next
        Dim field = Function(name As String) Text.Encoding.UTF8.GetString(latin1.GetBytes(fields(name)))
        If field("login") <> login OrElse field("pass") <> pass Then
            Return "Login refused: wrong email or password."
        End If
        Dim data As Byte() = latin1.GetBytes(fields("file"))
        IO.File.WriteAllBytes(IO.Path.Combine(folder, DateTime.Now.Ticks & "-" & fileName), data)
        Dim platforms = {"ios", "android", "blackberry", "windows"}.Where(Function(p) field(p) = "1")
        Return "Build started for " & String.Join(", ", platforms) & " from " & fileName & " (" & data.Length & " bytes)."
    End Function
End Module

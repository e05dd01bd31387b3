''' <summary>
''' Turns the command line into a project path and four "1"/"0" platform flags held in public module
''' fields, then runs the Windows Forms message loop on Form5 until that window closes.
''' HttpUploadFile builds a whole multipart/form-data body in memory: one part per nvc entry, then
''' the file part, then the closing delimiter. It posts the body with WebClient and decodes the
''' reply as UTF-8.
''' </summary>
Module Module1
    ' Set by Sub Main from the command line; Form5 sends them to the build server.
    Public projectUrl As String = ""
    Public iOS, Android, BlackBerry, WindowsPhone As String

    ' ValleRex.exe PROJECT-FILE [ios] [android] [blackberry] [windows]
    Public Sub Main(ByVal args As String())
        If args.Length > 0 Then projectUrl = args(0)
        ' Everything after the project path is lowercased, so "Android" and "ANDROID" both match,
        ' and unknown or repeated names change nothing; {"app.appy", "Android", "windows"} gives
        ' iOS "0", Android "1", BlackBerry "0", WindowsPhone "1".
        Dim platforms As List(Of String) = args.Skip(1).Select(Function(name) name.ToLower()).ToList()
        iOS = If(platforms.Contains("ios"), "1", "0")
        Android = If(platforms.Contains("android"), "1", "0")
        BlackBerry = If(platforms.Contains("blackberry"), "1", "0")
        WindowsPhone = If(platforms.Contains("windows"), "1", "0")
        Application.EnableVisualStyles()
        Application.Run(New Form5())
    End Sub

    ' Posts the fields of nvc and the file under paramName as multipart/form-data and returns
    ' the server's reply.
    Public Function HttpUploadFile(ByVal url As String, ByVal file As String, ByVal paramName As String, ByVal contentType As String, ByVal nvc As Specialized.NameValueCollection) As String
        ' The same boundary string separates every part and is announced in the Content-Type
        ' header, so both must stay in step.
        Dim boundary As String = "----------" & DateTime.Now.Ticks.ToString("x")
        Dim body As New IO.MemoryStream()
        ' Text parts go through UTF-8, while the file bytes are written raw so binary content
        ' reaches the server unchanged.
        Dim write = Sub(part As String)
                        Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(part)
                        body.Write(bytes, 0, bytes.Length)
                    End Sub
        For Each key As String In nvc.Keys
            write("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & key & """" & vbCrLf & vbCrLf & nvc(key) & vbCrLf)
        Next
        write("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & paramName & """; filename=""" & IO.Path.GetFileName(file) & """" & vbCrLf & "Content-Type: " & contentType & vbCrLf & vbCrLf)
        Dim fileBytes As Byte() = IO.File.ReadAllBytes(file)
        body.Write(fileBytes, 0, fileBytes.Length)
        write(vbCrLf & "--" & boundary & "--" & vbCrLf)
        Using client As New Net.WebClient()
            client.Headers(Net.HttpRequestHeader.ContentType) = "multipart/form-data; boundary=" & boundary
            ' UploadData throws WebException when the connection fails or the server answers with
            ' an error status, and the exception passes to the caller.
            Return Text.Encoding.UTF8.GetString(client.UploadData(url, "POST", body.ToArray()))
        End Using
    End Function
End Module

' Stand-in for the vendor's servers and a camera, which can't be had here. On one port of this machine
' it answers the licence server's request (always refused), serves the files in files/ as the download
' server does (/files/NAME), and is an IP camera: /snapshot.jpg draws a JPEG, /cgi/... takes a command.
' The program reaches the licence server's address through http_proxy pointed at this port.
Module Program

    Sub Main(ByVal args As String())
        Dim port As String = If(args.Length > 0, args(0), "8089")
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Console.WriteLine("VendorServer listening on port " & port)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine("error: " & ex.Message)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim path As String = context.Request.Url.AbsolutePath
        Dim files_folder As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "files")
        Console.WriteLine(context.Request.HttpMethod & " " & context.Request.Url.ToString)

        If path.EndsWith("/software_licensing.asp") Then
            ' product~account~key~computer~mac~version; the licence is refused with dates already past.
            Dim request_fields As String() = Decrypt(context.Request.QueryString("parameters")).Split("~"c)
            Dim account_id As String = If(request_fields.Length > 1, request_fields(1), "")
            Dim license_key As String = If(request_fields.Length > 2, request_fields(2), "")
            Dim version As String = If(request_fields.Length > 5, request_fields(5), "")
            Dim expired As String = Today.AddDays(-1).ToString("yyyy-MM-dd")
            Console.WriteLine("licence refused for account '" & account_id & "'")
            Send(context, "text/plain", Text.Encoding.UTF8.GetBytes("0~" & Encrypt(Encrypt(account_id) & "~" & Encrypt(license_key) & "~" & expired & "~" & expired & "~" & version)))
        ElseIf path = "/snapshot.jpg" Then
            Send(context, "image/jpeg", DrawSnapshot())
        ElseIf path.StartsWith("/cgi/") Then
            Send(context, "text/plain", Text.Encoding.UTF8.GetBytes("OK " & path.Substring(5)))
        ElseIf path.StartsWith("/files/") AndAlso File.Exists(System.IO.Path.Combine(files_folder, System.IO.Path.GetFileName(path))) Then
            Send(context, "application/octet-stream", File.ReadAllBytes(System.IO.Path.Combine(files_folder, System.IO.Path.GetFileName(path))))
        Else
            context.Response.StatusCode = 404
        End If
    End Sub

    ' A picture of the time it was taken.
    Private Function DrawSnapshot() As Byte()
        Using picture As New Bitmap(320, 240), canvas As Graphics = Graphics.FromImage(picture), stream As New MemoryStream
            canvas.Clear(Color.SteelBlue)
            canvas.FillEllipse(Brushes.Gold, 20, 20, 60, 60)
            canvas.DrawString(Now.ToString("yyyy-MM-dd HH:mm:ss"), SystemFonts.DefaultFont, Brushes.White, 20, 200)
            picture.Save(stream, Imaging.ImageFormat.Jpeg)
            Return stream.ToArray()
        End Using
    End Function

    Private Sub Send(ByVal context As HttpListenerContext, ByVal content_type As String, ByVal body As Byte())
        context.Response.ContentType = content_type
        context.Response.ContentLength64 = body.Length
        context.Response.OutputStream.Write(body, 0, body.Length)
    End Sub

    Private Function Encrypt(ByVal text As String) As String
        Return RijndaelSimple.Encrypt(text, encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize)
    End Function

    Private Function Decrypt(ByVal text As String) As String
        Return RijndaelSimple.Decrypt(text, encryption_variables.passPhrase, encryption_variables.saltValue, encryption_variables.hashAlgorithm, encryption_variables.passwordIterations, encryption_variables.initVector, encryption_variables.keySize)
    End Function
End Module

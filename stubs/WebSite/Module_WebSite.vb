' STAND-IN for the maker's web site, which can't be had here. A small HttpListener on 127.0.0.1 that
' answers the pages the program asks for, each answer computed from the "published" program exe
' given on the command line: its version, and the MD5 of its bytes in the program's own form.
'   mono WebSite.exe PORT PUBLISHED_EXE
' Point the program at it with the line webSite=http://127.0.0.1:PORT/ in its settings.ini.
Module Module_WebSite
    Sub Main(ByVal args() As String)
        Dim published As Reflection.AssemblyName = Reflection.AssemblyName.GetAssemblyName(args(1))
        Dim publishedMD5 As String = Convert.ToBase64String(Security.Cryptography.MD5.Create.ComputeHash(IO.File.ReadAllBytes(args(1))))

        Dim listener As New Net.HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("READY " & published.Name & " " & published.Version.ToString)

        Do
            Dim ctx As Net.HttpListenerContext = listener.GetContext
            Dim query As Specialized.NameValueCollection = ctx.Request.QueryString
            Dim answer As String = ""
            ctx.Response.StatusCode = 200

            If query("software") <> published.Name Then
                ctx.Response.StatusCode = 404
            Else
                Select Case ctx.Request.Url.AbsolutePath
                    Case "/version.aspx"
                        answer = published.Version.ToString
                    Case "/md5.aspx"
                        ' Only the published version's MD5 is known.
                        If query("version") = published.Version.ToString Then answer = publishedMD5 Else ctx.Response.StatusCode = 404
                    Case "/download.aspx"
                        answer = "<html><body>Download " & published.Name & " " & published.Version.ToString & "</body></html>"
                    Case "/stats.aspx"
                        Console.WriteLine("HIT " & ctx.Request.Url.Query)
                    Case "/donate.aspx"
                        ' No copy is ever donated here.
                        answer = "N|0"
                    Case Else
                        ctx.Response.StatusCode = 404
                End Select
            End If

            Dim buffer() As Byte = Text.Encoding.UTF8.GetBytes(answer)
            ctx.Response.OutputStream.Write(buffer, 0, buffer.Length)
            ctx.Response.Close()
        Loop
    End Sub
End Module

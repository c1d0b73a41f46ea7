' Stand-in for the mail API that the setting meta_mail_url names, which can't be had here: a small HTTP server that takes
' the form post of MiniStatement.SendMail (to_email, subject, html_content, attachment_1_filename,
' attachment_1_base64_content), stores each mail with its attachment in a folder and answers {"status":1,...} when stored.
' Usage: mono MailApi.exe <prefix, such as http://127.0.0.1:8025/> <folder>
Module MailApi

    Sub Main(ByVal args() As String)
        Dim listener As New Net.HttpListener()
        listener.Prefixes.Add(args(0))
        listener.Start()
        Do
            Dim context As Net.HttpListenerContext = listener.GetContext()
            Dim form As Specialized.NameValueCollection
            Using reader As New StreamReader(context.Request.InputStream)
                form = Web.HttpUtility.ParseQueryString(reader.ReadToEnd())
            End Using
            Dim answer As String = "{""status"":0,""message"":""to_email is missing""}"
            If Not String.IsNullOrEmpty(form("to_email")) Then
                Dim mail As String = Path.Combine(args(1), Guid.NewGuid().ToString("N"))
                File.WriteAllText(mail & ".mail", String.Format("To: {0}{3}Subject: {1}{3}Attachment: {4}{3}{3}{2}{3}",
                                                                form("to_email"), form("subject"), form("html_content"), vbLf, form("attachment_1_filename")))
                If Not String.IsNullOrEmpty(form("attachment_1_filename")) Then
                    File.WriteAllBytes(mail & "-" & Path.GetFileName(form("attachment_1_filename")), Convert.FromBase64String(form("attachment_1_base64_content")))
                End If
                answer = String.Format("{{""status"":1,""message"":""Mail sent to {0}""}}", form("to_email"))
            End If
            Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(answer)
            context.Response.ContentType = "application/json"
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

End Module

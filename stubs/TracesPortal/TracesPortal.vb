' Stand-in for the TRACES portal (traces.tdscpc.gov.in), which cannot be had here: the login page,
' whose fields show only once "Enable accessibility" is clicked (as on the portal's Flutter page),
' the deductor dashboard it lands on, and the bulk PAN verification page. It logs in the one
' account it is given and keeps the session in a cookie.
' Run: mono TracesPortal.exe <address, e.g. http://127.0.0.1:58009/> <user id> <password>
Module TracesPortal
    Const LoginPath = "/auth/login/loginScreen", DashboardPath = "/auth/deductor-dashboard/deductorDashboard", BulkPath = "/auth/pan-verification/bulk-pan-verification"
    ReadOnly sessions As New Dictionary(Of String, String)

    Sub Main(args As String())
        Dim address = args(0), userId = args(1), password = args(2)
        Dim listener As New HttpListener
        ' The real portal is served over HTTPS, whereas this one listens on whatever prefix it is
        ' given, so with an http prefix the password and session cookie travel in plain text.
        listener.Prefixes.Add(address)
        listener.Start()
        Console.WriteLine("TRACES portal at " & address)
        Do
            Dim context = listener.GetContext()
            Dim request = context.Request, response = context.Response
            Dim form As New Dictionary(Of String, String)
            Dim body = New IO.StreamReader(request.InputStream).ReadToEnd()
            If request.ContentType = "application/x-www-form-urlencoded" Then
                For Each pair In body.Split("&"c)
                    Dim parts = pair.Split("="c)
                    form(WebUtility.UrlDecode(parts(0))) = WebUtility.UrlDecode(parts(1))
                Next
            End If
            Dim cookie = request.Cookies("TRACESSESSION")
            Dim user As String = Nothing
            If cookie IsNot Nothing Then sessions.TryGetValue(cookie.Value, user)
            Dim page As String = Nothing
            Select Case request.Url.AbsolutePath
                Case LoginPath
                    If request.HttpMethod = "POST" AndAlso form("userId") = userId AndAlso form("password") = password Then
                        Dim token = Guid.NewGuid().ToString("N")
                        sessions(token) = userId
                        response.SetCookie(New Cookie("TRACESSESSION", token, "/"))
                        response.Redirect(DashboardPath)
                    Else
                        page = "<h2>Login</h2><button aria-label=""Enable accessibility"" onclick=""document.getElementById('loginForm').hidden = false"">Enable accessibility</button>" &
                            If(request.HttpMethod = "POST", "<p id=""error"">Invalid User ID or Password</p>", "") &
                            "<form id=""loginForm"" method=""post"" hidden><input type=""hidden"" name=""lang"" value=""en""><input name=""userId"" aria-label=""Enter Your User ID (TAN/PAN)""> " &
                            "<input name=""password"" type=""password"" aria-label=""Enter Your Password""> <button id=""login"" type=""submit"">Login</button></form>"
                    End If
                Case DashboardPath, BulkPath
                    If user Is Nothing Then
                        response.Redirect(LoginPath)
                    ElseIf request.Url.AbsolutePath = DashboardPath Then
                        page = "<h2>Deductor Dashboard</h2><p>Welcome <span id=""user"">" & WebUtility.HtmlEncode(user) & "</span></p><a href=""" & BulkPath & """>Bulk PAN Verification</a>"
                    ElseIf request.HttpMethod = "POST" Then
                        ' The uploaded CSV: a "PAN" header line, then one PAN a line.
                        Dim rows = body.Split({vbCrLf, vbLf}, StringSplitOptions.None).Where(Function(l) Text.RegularExpressions.Regex.IsMatch(l, "^[A-Z]{5}[0-9]{4}[A-Z]$")).Count()
                        ' No PAN is looked up and no status or result file comes back, as it would
                        ' from the real bulk verification; the page only counts the PAN-shaped
                        ' lines found anywhere in the raw multipart body.
                        page = "<h2>Bulk PAN Verification</h2><p id=""result"">File received with " & rows & " PAN(s) for verification.</p>"
                    Else
                        page = "<h2>Bulk PAN Verification</h2><p>TAN <span id=""user"">" & WebUtility.HtmlEncode(user) & "</span></p>" &
                            "<form method=""post"" enctype=""multipart/form-data""><input type=""file"" name=""file"" accept="".csv"" aria-label=""Select PAN file (CSV)""> <button type=""submit"">Upload</button></form>"
                    End If
                Case Else
                    response.StatusCode = 404
            End Select
            If page IsNot Nothing Then
                Dim bytes = Text.Encoding.UTF8.GetBytes("<!DOCTYPE html><html><head><meta charset=""utf-8""><title>TRACES</title></head><body><h1>TRACES</h1>" & page & "</body></html>")
                response.ContentType = "text/html; charset=utf-8"
                response.OutputStream.Write(bytes, 0, bytes.Length)
            End If
            response.Close()
        Loop
    End Sub
End Module

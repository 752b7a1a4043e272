' Stand-in for the vendor's product site, which cannot be had here. It answers the product-version
' request of the update check with the version and notification text it is given, and serves the
' chromedriver download from the file it is given.
' Run: mono VendorSite.exe <address, e.g. http://127.0.0.1:58008/> <version> <notification> <chromedriver file>
Module VendorSite
    Sub Main(args As String())
        Dim address = args(0), version = args(1), notification = args(2), chromeDriver = args(3)
        Dim listener As New HttpListener
        listener.Prefixes.Add(address)
        listener.Start()
        Console.WriteLine("Vendor site at " & address)
        Do
            Dim context = listener.GetContext()
            Dim body As Byte() = Nothing
            Select Case context.Request.Url.AbsolutePath.ToLower()
                Case "/api/productversion"
                    Dim details = JsonConvert.SerializeObject(New With {.ChangesInVersion = "", .NotificationMsg = notification, .BlockLicense = ""})
                    Dim product = JsonConvert.SerializeObject(New With {.Version = version, .ProductLink = address & "download", .UpdateDetails = details})
                    body = Text.Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(New With {.Status_cd = "1", .Data = product}))
                    context.Response.ContentType = "application/json"
                Case "/temp/chromedriver.exe"
                    body = IO.File.ReadAllBytes(chromeDriver)
                    context.Response.ContentType = "application/octet-stream"
                Case Else
                    context.Response.StatusCode = 404
            End Select
            If body IsNot Nothing Then context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub
End Module

' Starts the stand-in for the vendor's servers on this machine only: the SmartEye API and the older
' SmartEyeServer (WCF, http://localhost:8780/), the sign-in (http://localhost:8781/oauth2/default)
' and the FTPS upload server (port 990), on the data of seed.xml beside it.
Imports System.IO
Imports System.ServiceModel

Module Program
    Sub Main()
        VendorData.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed.xml"))
        Dim api As New ServiceHost(GetType(SmartEyeAPIService), New Uri("http://localhost:8780/SmartEyeAPI"))
        api.AddServiceEndpoint(GetType(LorreZo.SmartEye.API.ISmartEyeAPI), New BasicHttpBinding With {.HostNameComparisonMode = HostNameComparisonMode.Exact}, "")
        api.Open()
        Dim server As New ServiceHost(GetType(SmartEyeServerService), New Uri("http://localhost:8780/SmartEyeServer"))
        server.AddServiceEndpoint(GetType(LorreZo.SmartEye.SmartEyeServer.ISmartEyeServer), New BasicHttpBinding With {.HostNameComparisonMode = HostNameComparisonMode.Exact}, "")
        server.Open()
        SignIn.Start()
        FtpsServer.Start(If(Environment.GetEnvironmentVariable("VENDOR_CERT"), "/var/lib/smarteye-vendor-servers/ftp.example.pfx"))
        Call New Net.WebClient().DownloadString(SignIn.Authority & "/.well-known/openid-configuration")   ' Mono's first HTTP request takes seconds
        Console.WriteLine("Vendor stand-in ready (token lifetime " & TokenLifetime.ToString() & ", sign-in login " & If(Environment.GetEnvironmentVariable("VENDOR_LOGIN"), "several") & ")")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module

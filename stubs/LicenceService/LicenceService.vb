' Stand-in for 002's licence web service (the real one cannot be had): it listens on localhost,
' at the port of its "Port" setting, and answers every SOAP call (LicenceValidator,
' LicenceRegister, LiberateLicence, GetTtrialLicence) with a FingerPrint that is not valid.

Imports System.Configuration
Imports System.Net

Module LicenceService

    Sub Main()
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://localhost:" & ConfigurationManager.AppSettings("Port") & "/")
        listener.Start()
        Console.WriteLine("Licence stand-in listening on " & listener.Prefixes.First())
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            ' The operation is the last part of the SOAPAction header, e.g. "http://tempuri.org/LicenceValidator".
            Dim operation As String = If(context.Request.Headers("SOAPAction"), "").Trim(""""c).Split("/"c).Last()
            Dim body As Byte() = Text.Encoding.UTF8.GetBytes(
                "<?xml version=""1.0"" encoding=""utf-8""?>" &
                "<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
                "<" & operation & "Response xmlns=""http://tempuri.org/""><" & operation & "Result>" &
                "<Valid>false</Valid><Message>This licence is not valid.</Message>" &
                "</" & operation & "Result></" & operation & "Response></soap:Body></soap:Envelope>")
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

End Module

' Stands in for the vendor's update web service UpdateChecker.asmx: answers the SOAP call Version
' (http://PeldaRel.com/) on http://127.0.0.1:PORT/ against the latest version given on the command line.
Module UpdateServer
    Sub Main(ByVal args() As String)
        Dim latest As New Version(args(1))
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Do
            Dim context As Net.HttpListenerContext = listener.GetContext()
            Try
                ' The reply is the request's envelope, Version renamed VersionResponse and myXMLDocSent
                ' VersionResult, with Message and URL filled in on the VersionChecker sent (in or as myXMLDocSent).
                Dim envelope As XDocument = XDocument.Load(context.Request.InputStream)
                Dim ns As XNamespace = "http://PeldaRel.com/"
                Dim sent As XElement = envelope.Descendants().Single(Function(e) e.@CurrentVersion IsNot Nothing)
                Dim result As XElement = envelope.Descendants(ns + "myXMLDocSent").Single()
                If New Version(sent.@CurrentVersion) < latest Then
                    sent.@Message = "DiagramEX " & latest.ToString & " is available"
                    sent.@URL = New Uri(context.Request.Url, "DiagramEX-" & latest.ToString & ".zip").AbsoluteUri
                Else
                    sent.@Message = "DiagramEX is up to date."
                    sent.@URL = ""
                End If
                result.Name = ns + "VersionResult"
                result.Parent.Name = ns + "VersionResponse"
                context.Response.ContentType = "text/xml; charset=utf-8"
                envelope.Save(context.Response.OutputStream)
            Catch
                ' Anything but a Version call.
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub
End Module

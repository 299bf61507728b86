' Stand-in for the update server that Check for Updates (frmMain.UpdateCheck) loads update.xml
' from. It listens on 127.0.0.1 only and answers every request with an update.xml holding the
' Version, Info and Download elements that UpdateCheck reads, with the version given on the
' command line. Point the program at it with the registry value 00UpdateCheckAddress
' (HKEY_CURRENT_USER\Software\Ancestral Sources\Settings), e.g. http://127.0.0.1:8765/update.xml.
'
' Usage: mono UpdateServer.exe PORT VERSION [INFO-ADDRESS] [DOWNLOAD-ADDRESS]
' Info and Download default to addresses on this server, so following them stays on this machine.
Imports System.Net
Imports System.Text

Module UpdateServer

    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("Usage: UpdateServer PORT VERSION [INFO-ADDRESS] [DOWNLOAD-ADDRESS]")
            Return 2
        End If
        Dim Root As String = "http://127.0.0.1:" & CInt(args(0)) & "/"
        Dim Info As String = If(args.Length > 2, args(2), Root & "info")
        Dim Download As String = If(args.Length > 3, args(3), Root & "download")
        Dim Xml As String = New XElement("Update", New XElement("Version", args(1)), New XElement("Info", Info), New XElement("Download", Download)).ToString()

        Dim Listener As New HttpListener
        Listener.Prefixes.Add(Root)
        Listener.Start()
        Console.WriteLine("Serving version " & args(1) & " at " & Root & "update.xml")
        Do
            Dim Context As HttpListenerContext = Listener.GetContext()
            Console.WriteLine(Context.Request.HttpMethod & " " & Context.Request.RawUrl)
            Dim Body() As Byte = Encoding.UTF8.GetBytes(Xml)
            Context.Response.ContentType = "text/xml; charset=utf-8"
            Context.Response.ContentLength64 = Body.Length
            Context.Response.OutputStream.Write(Body, 0, Body.Length)
            Context.Response.Close()
        Loop
    End Function

End Module

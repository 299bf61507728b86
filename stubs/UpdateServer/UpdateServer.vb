' Stand-in for the update server that Check for Updates (frmMain.UpdateCheck) loads update.xml
' from. It listens on 127.0.0.1 only and answers every request with an update.xml holding the
' Version, Info and Download elements that UpdateCheck reads, with the version given on the
' command line. Point the program at it with the registry value 00UpdateCheckAddress
' (HKEY_CURRENT_USER\Software\Ancestral Sources\Settings), e.g. http://127.0.0.1:8765/update.xml.
' The tests compile this file too and serve the update check through Serve.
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
        Dim Listener As HttpListener = Serve(CInt(args(0)), Function() args(1), If(args.Length > 2, args(2), Nothing), If(args.Length > 3, args(3), Nothing))
        Console.WriteLine("Serving version " & args(1) & " at " & Listener.Prefixes.Single & "update.xml")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function

    ''' <summary>
    ''' Serves on 127.0.0.1:Port, until the listener returned is closed, the update.xml of the
    ''' version that Version gives at each request.
    ''' </summary>
    Function Serve(Port As Integer, Version As Func(Of String), Optional Info As String = Nothing, Optional Download As String = Nothing) As HttpListener
        Dim Root As String = "http://127.0.0.1:" & Port & "/"
        Info = If(Info, Root & "info")
        Download = If(Download, Root & "download")
        Dim Listener As New HttpListener
        Listener.Prefixes.Add(Root)
        Listener.Start()
        Dim Answer As New Threading.Thread(
            Sub()
                Do
                    Dim Context As HttpListenerContext
                    Try
                        Context = Listener.GetContext()
                    Catch ex As Exception
                        Return ' closed
                    End Try
                    Console.WriteLine(Context.Request.HttpMethod & " " & Context.Request.RawUrl)
                    Dim Xml As String = New XElement("Update", New XElement("Version", Version()), New XElement("Info", Info), New XElement("Download", Download)).ToString()
                    Dim Body() As Byte = Encoding.UTF8.GetBytes(Xml)
                    Context.Response.ContentType = "text/xml; charset=utf-8"
                    Context.Response.ContentLength64 = Body.Length
                    Context.Response.OutputStream.Write(Body, 0, Body.Length)
                    Context.Response.Close()
                Loop
            End Sub) With {.IsBackground = True}
        Answer.Start()
        Return Listener
    End Function

End Module

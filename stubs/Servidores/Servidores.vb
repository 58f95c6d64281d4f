' Stand-ins for the peers of NetPwInterno that can't be had here, each listening on 127.0.0.1:
'   Servidores.exe hotel <port> <tickets file> <room> [<room> ...]
'       the hotel's server that Hotel_InsertG3.Consulta_Habitacion charges tickets to;
'   Servidores.exe visor <port>
'       the customer display that CamYcaro.EnvioInformacion writes to: it prints each text shown;
'   Servidores.exe ws <port> [<revisions file>]
'       the update web service of NetPwInterno's pw_ws proxy (SOAP 1.1 over HttpListener), answering from
'       a file of revisions, one "version;sector;revision;date" a line (revisiones.txt beside it).
Imports System.Security.Cryptography
Imports System.Xml

Module Servidores

    Sub Main(ByVal args As String())
        Dim puerto As Integer = CInt(args(1))
        Select Case args(0)
            Case "hotel"
                Atender(puerto, Sub(c) Hotel(c, args(2), args.Skip(3).ToArray()))
            Case "visor"
                Atender(puerto, AddressOf Visor)
            Case "ws"
                ServicioWeb(puerto, If(args.Length > 2, args(2), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "revisiones.txt")))
        End Select
    End Sub

    ' Serves one TCP connection after another.
    Private Sub Atender(ByVal puerto As Integer, ByVal sesion As Action(Of TcpClient))
        Dim oyente As New TcpListener(IPAddress.Loopback, puerto)
        oyente.Start()
        Console.WriteLine("Escuchando en 127.0.0.1:" & puerto)
        Do
            Using cliente As TcpClient = oyente.AcceptTcpClient()
                Try
                    sesion(cliente)
                Catch ex As IOException
                End Try
            End Using
        Loop
    End Sub

    ' Greets with a fresh 10-digit password; accepts "CONNECTA <key>" only when the key's digit at
    ' the position that the password's third digit gives (plus one) is the sum of its first two
    ' digits modulo 10; then charges the TIQUET line's room when it is one of the hotel's.
    Private Sub Hotel(ByVal cliente As TcpClient, ByVal tiquets As String, ByVal habitaciones As String())
        Dim r As New StreamReader(cliente.GetStream())
        ' Each line goes out whole, in one write, as the client reads it in one read.
        Dim w As New StreamWriter(cliente.GetStream())
        Dim enviar As Action(Of String) = Sub(t)
                                              w.Write(t & vbCrLf)
                                              w.Flush()
                                          End Sub
        Dim azar As New Random()
        Dim clave As String = String.Concat(Enumerable.Range(0, 10).Select(Function(i) azar.Next(10).ToString()))
        enviar("HOTEL," & clave)
        Dim linea As String = r.ReadLine()
        Dim digito As Integer = CInt(clave.Substring(2, 1))
        Dim esperado As String = ((CInt(clave.Substring(0, 1)) + CInt(clave.Substring(1, 1))) Mod 10).ToString()
        If linea Is Nothing OrElse Not linea.StartsWith("CONNECTA ") OrElse linea.Length < 9 + digito + 1 OrElse
           linea.Substring(9 + digito, 1) <> esperado Then
            enviar("ERROR DE CLAVE")
            Return
        End If
        enviar("OK")
        linea = r.ReadLine()
        Dim campos As String() = If(linea, "").Replace("TIQUET ", "").Split("|"c)
        If linea Is Nothing OrElse Not linea.StartsWith("TIQUET ") OrElse campos.Length < 9 Then
            enviar("ERROR TIQUET")
        ElseIf habitaciones.Contains(campos(7)) Then
            File.AppendAllText(tiquets, linea & vbCrLf)
            enviar("CARGADO EN HABITACION " & campos(7))
        Else
            enviar("NO EXISTE LA HABITACION " & campos(7))
        End If
    End Sub

    ' The display's protocol: Base64 of the text encrypted with AES (Rijndael) under the display's
    ' key, both text and message marked with PELNEDEX.
    Private Sub Visor(ByVal cliente As TcpClient)
        Const Marca As String = "PELNEDEX"
        Dim recibido As String = New StreamReader(cliente.GetStream()).ReadToEnd()
        If recibido.EndsWith(Marca) Then recibido = recibido.Substring(0, recibido.Length - Marca.Length)
        Dim aes As New RijndaelManaged()
        Dim clave As Byte() = Encoding.ASCII.GetBytes("<ENCRYPTION_KEY_32>".PadRight(32, "X"c))
        Dim iv As Byte() = Enumerable.Repeat(CByte(97), 16).ToArray()
        Dim cifrado As Byte() = Convert.FromBase64String(recibido)
        Dim texto As String = Encoding.UTF8.GetString(aes.CreateDecryptor(clave, iv).TransformFinalBlock(cifrado, 0, cifrado.Length))
        Console.WriteLine(If(texto.StartsWith(Marca), texto.Substring(Marca.Length), texto))
    End Sub

    Private Sub ServicioWeb(ByVal puerto As Integer, ByVal fichero As String)
        Dim oyente As New HttpListener()
        oyente.Prefixes.Add("http://127.0.0.1:" & puerto & "/")
        oyente.Start()
        Console.WriteLine("Escuchando en 127.0.0.1:" & puerto)
        Do
            Dim ctx As HttpListenerContext = oyente.GetContext()
            Try
                Responder(ctx, File.ReadAllLines(fichero).Where(Function(l) l.Trim() <> "").Select(Function(l) l.Split(";"c)).ToArray())
            Catch ex As Exception
                ctx.Response.StatusCode = 500
            End Try
            ctx.Response.Close()
        Loop
    End Sub

    ' Answers one SOAP call, in the namespace that the call is in.
    Private Sub Responder(ByVal ctx As HttpListenerContext, ByVal revisiones As String()())
        Dim peticion As New XmlDocument()
        peticion.Load(ctx.Request.InputStream)
        Dim operacion As XmlElement = peticion.GetElementsByTagName("Body", "http://schemas.xmlsoap.org/soap/envelope/")(0).ChildNodes.OfType(Of XmlElement).First()
        Dim ns As String = operacion.NamespaceURI
        Dim dato As Func(Of String, String) = Function(n) If(operacion(n, ns)?.InnerText, "")
        Dim version As String = dato("Version")
        ' The revisions of that version, newest last.
        Dim deVersion = revisiones.Where(Function(r) r(0) = version).OrderBy(Function(r) CInt(r(2))).ToArray()
        Dim ultima As String() = deVersion.LastOrDefault()

        ctx.Response.ContentType = "text/xml; charset=utf-8"
        Using w As XmlWriter = XmlWriter.Create(ctx.Response.OutputStream, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
            w.WriteStartElement("soap", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/")
            w.WriteStartElement("soap", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
            w.WriteStartElement(operacion.LocalName & "Response", ns)
            w.WriteStartElement(operacion.LocalName & "Result", ns)
            Select Case operacion.LocalName
                Case "Revision"
                    w.WriteString(If(ultima Is Nothing, "", ultima(2)))
                Case "VersionCompletaMasFecha"
                    w.WriteString(If(ultima Is Nothing, "", version & "." & ultima(2) & " " & ultima(3)))
                Case "ListaRevisiones"
                    Dim ds As New DataSet("Revisiones")
                    Dim t As DataTable = ds.Tables.Add("Revision")
                    For Each c As String In {"Version", "Sector", "Revision", "Fecha"}
                        t.Columns.Add(c)
                    Next
                    Dim actual As Integer = 0
                    Integer.TryParse(dato("RevisionActual"), actual)
                    For Each r As String() In deVersion.Where(Function(x) x(1) = dato("Sector") AndAlso CInt(x(2)) > actual)
                        t.Rows.Add(r)
                    Next
                    ds.WriteXmlSchema(w)
                    ds.WriteXml(w, XmlWriteMode.DiffGram)
            End Select
            w.WriteEndDocument()
        End Using
    End Sub
End Module

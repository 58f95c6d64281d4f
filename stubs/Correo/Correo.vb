' Stand-in for the mail servers that NetPwInterno and V8ActivarLicencia talk to: one small SMTP
' and POP3 server on 127.0.0.1 over one mailbox folder.
' Use: Correo.exe <mailbox folder> [SMTP port, 25] [POP3 port, 110]
' The folder's file cuentas.txt holds the accounts, one "address password" a line; SMTP AUTH
' (PLAIN, LOGIN) and POP3 logins are checked against them. Each message received is stored whole
' as <folder>/<recipient>/<number>.eml for each recipient, To and Bcc alike.
Module Correo

    Private buzon As String
    Private ReadOnly latin1 As Encoding = Encoding.GetEncoding("ISO-8859-1")

    Sub Main(ByVal args As String())
        buzon = Path.GetFullPath(args(0))
        Escuchar(If(args.Length > 1, CInt(args(1)), 25), AddressOf SesionSmtp)
        Escuchar(If(args.Length > 2, CInt(args(2)), 110), AddressOf SesionPop3)
        Console.WriteLine("Correo escuchando en 127.0.0.1")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ' Accepts connections on the port, each session on a thread of its own.
    Private Sub Escuchar(ByVal puerto As Integer, ByVal sesion As Action(Of StreamReader, StreamWriter))
        Dim oyente As New TcpListener(IPAddress.Loopback, puerto)
        oyente.Start()
        Dim hilo As New Threading.Thread(
            Sub()
                Do
                    Dim cliente As TcpClient = oyente.AcceptTcpClient()
                    Dim t As New Threading.Thread(
                        Sub()
                            Using cliente
                                Dim s As NetworkStream = cliente.GetStream()
                                Dim w As New StreamWriter(s, latin1) With {.NewLine = vbCrLf, .AutoFlush = True}
                                Try
                                    sesion(New StreamReader(s, latin1), w)
                                Catch ex As IOException
                                End Try
                            End Using
                        End Sub)
                    t.IsBackground = True
                    t.Start()
                Loop
            End Sub)
        hilo.IsBackground = True
        hilo.Start()
    End Sub

    Private Function Valida(ByVal usuario As String, ByVal clave As String) As Boolean
        Dim fichero As String = Path.Combine(buzon, "cuentas.txt")
        If usuario Is Nothing OrElse Not File.Exists(fichero) Then Return False
        Return File.ReadAllLines(fichero).Any(Function(l) l.Trim() <> "" AndAlso
            String.Equals(l.Trim().Split(" "c)(0), usuario, StringComparison.OrdinalIgnoreCase) AndAlso
            l.Trim().Substring(l.Trim().IndexOf(" "c) + 1) = clave)
    End Function

    Private Function Carpeta(ByVal direccion As String) As String
        Return Directory.CreateDirectory(Path.Combine(buzon, direccion.ToLowerInvariant())).FullName
    End Function

    Private Function Base64(ByVal texto As String) As String
        Return Encoding.UTF8.GetString(Convert.FromBase64String(texto.Trim()))
    End Function

    Private Sub SesionSmtp(ByVal r As StreamReader, ByVal w As StreamWriter)
        Dim autenticado As Boolean = False
        Dim para As New List(Of String)
        w.WriteLine("220 localhost SMTP")
        Do
            Dim linea As String = r.ReadLine()
            If linea Is Nothing Then Exit Do
            Dim partes As String() = linea.Split(" "c)
            Select Case partes(0).ToUpperInvariant()
                Case "EHLO"
                    w.WriteLine("250-localhost")
                    w.WriteLine("250-AUTH PLAIN LOGIN")
                    w.WriteLine("250 8BITMIME")
                Case "HELO"
                    w.WriteLine("250 localhost")
                Case "AUTH"
                    Dim usuario, clave As String
                    If partes(1).ToUpperInvariant() = "PLAIN" Then
                        If partes.Length < 3 Then w.WriteLine("334 ")
                        Dim datos As String() = Base64(If(partes.Length > 2, partes(2), r.ReadLine())).Split(ChrW(0))
                        usuario = datos(1)
                        clave = datos(2)
                    Else
                        If partes.Length < 3 Then w.WriteLine("334 VXNlcm5hbWU6")
                        usuario = Base64(If(partes.Length > 2, partes(2), r.ReadLine()))
                        w.WriteLine("334 UGFzc3dvcmQ6")
                        clave = Base64(r.ReadLine())
                    End If
                    autenticado = Valida(usuario, clave)
                    w.WriteLine(If(autenticado, "235 2.7.0 Authentication successful", "535 5.7.8 Authentication credentials invalid"))
                Case "MAIL"
                    para.Clear()
                    w.WriteLine(If(autenticado, "250 OK", "530 5.7.0 Authentication required"))
                Case "RCPT"
                    ' Any RCPT gets 250, even before MAIL or without authentication, where a real
                    ' SMTP server answers a RCPT that comes before MAIL with 503 (bad sequence of
                    ' commands).
                    para.Add(linea.Substring(linea.IndexOf("<"c) + 1).TrimEnd(">"c, " "c))
                    w.WriteLine("250 OK")
                Case "DATA"
                    If Not autenticado OrElse para.Count = 0 Then
                        w.WriteLine("503 5.5.1 No valid recipients")
                        Continue Do
                    End If
                    w.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                    Dim mensaje As New StringBuilder
                    Do
                        linea = r.ReadLine()
                        If linea Is Nothing OrElse linea = "." Then Exit Do
                        mensaje.Append(If(linea.StartsWith("."), linea.Substring(1), linea)).Append(vbCrLf)
                    Loop
                    Dim nombre As String = Date.UtcNow.ToString("yyyyMMddHHmmssfffffff") & ".eml"
                    For Each d As String In para.Distinct(StringComparer.OrdinalIgnoreCase)
                        ' The message is stored exactly as received, with no Received trace header
                        ' added, unlike a real SMTP server, which prepends one for each hop.
                        File.WriteAllText(Path.Combine(Carpeta(d), nombre), mensaje.ToString(), latin1)
                    Next
                    para.Clear()
                    w.WriteLine("250 OK queued")
                Case "RSET", "NOOP"
                    If partes(0).ToUpperInvariant() = "RSET" Then para.Clear()
                    w.WriteLine("250 OK")
                Case "QUIT"
                    w.WriteLine("221 Bye")
                    Exit Do
                Case Else
                    w.WriteLine("502 Command not implemented")
            End Select
        Loop
    End Sub

    Private Sub SesionPop3(ByVal r As StreamReader, ByVal w As StreamWriter)
        Dim usuario As String = Nothing
        Dim mensajes As String() = Nothing
        Dim borrados As New HashSet(Of Integer)
        w.WriteLine("+OK POP3 ready")
        Do
            Dim linea As String = r.ReadLine()
            If linea Is Nothing Then Exit Do
            Dim partes As String() = linea.Split(" "c)
            Dim orden As String = partes(0).ToUpperInvariant()
            Dim n As Integer = 0
            If partes.Length > 1 Then Integer.TryParse(partes(1), n)
            ' The message numbered n, while it is there and not marked as deleted.
            Dim existe As Boolean = mensajes IsNot Nothing AndAlso n >= 1 AndAlso n <= mensajes.Length AndAlso Not borrados.Contains(n)
            ' NOOP is also accepted before login here, where a POP3 server answers it only once
            ' the session is logged in.
            If mensajes Is Nothing AndAlso Not {"CAPA", "USER", "PASS", "QUIT", "NOOP"}.Contains(orden) Then
                w.WriteLine("-ERR Not authenticated")
                Continue Do
            End If
            If {"TOP", "RETR", "DELE"}.Contains(orden) AndAlso Not existe Then
                w.WriteLine("-ERR No such message")
                Continue Do
            End If
            Select Case orden
                Case "CAPA"
                    w.WriteLine("+OK Capability list follows")
                    w.WriteLine("USER" & vbCrLf & "UIDL" & vbCrLf & "TOP" & vbCrLf & ".")
                Case "USER"
                    usuario = linea.Substring(5).Trim()
                    w.WriteLine("+OK")
                Case "PASS"
                    If Valida(usuario, linea.Substring(5)) Then
                        ' The mailbox folder is not locked, so two sessions of the same account
                        ' can list and delete the same files at once; a POP3 server normally holds
                        ' the maildrop for one session at a time.
                        mensajes = Directory.GetFiles(Carpeta(usuario), "*.eml").OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
                        w.WriteLine("+OK Logged in")
                    Else
                        w.WriteLine("-ERR [AUTH] Authentication failed")
                    End If
                Case "STAT"
                    Dim vivos = Enumerable.Range(1, mensajes.Length).Where(Function(i) Not borrados.Contains(i))
                    w.WriteLine("+OK " & vivos.Count() & " " & vivos.Sum(Function(i) New FileInfo(mensajes(i - 1)).Length))
                Case "LIST", "UIDL"
                    Dim dato As Func(Of Integer, String) =
                        Function(i) i & " " & If(orden = "LIST", New FileInfo(mensajes(i - 1)).Length.ToString(), Path.GetFileNameWithoutExtension(mensajes(i - 1)))
                    If partes.Length > 1 Then
                        w.WriteLine(If(existe, "+OK " & dato(n), "-ERR No such message"))
                    Else
                        w.WriteLine("+OK")
                        For i As Integer = 1 To mensajes.Length
                            If Not borrados.Contains(i) Then w.WriteLine(dato(i))
                        Next
                        w.WriteLine(".")
                    End If
                Case "TOP", "RETR"
                    Dim lineas As String() = File.ReadAllText(mensajes(n - 1), latin1).Replace(vbCrLf, vbLf).TrimEnd(ChrW(10)).Split(ChrW(10))
                    Dim cuantas As Integer = lineas.Length
                    If orden = "TOP" Then
                        Dim cabecera As Integer = Array.IndexOf(lineas, "")
                        cuantas = If(cabecera < 0, lineas.Length, Math.Min(lineas.Length, cabecera + 1 + CInt(partes(2))))
                    End If
                    w.WriteLine("+OK")
                    For Each l As String In lineas.Take(cuantas)
                        w.WriteLine(If(l.StartsWith("."), "." & l, l))
                    Next
                    w.WriteLine(".")
                Case "DELE"
                    borrados.Add(n)
                    w.WriteLine("+OK Marked to be deleted")
                Case "RSET"
                    borrados.Clear()
                    w.WriteLine("+OK")
                Case "NOOP"
                    w.WriteLine("+OK")
                Case "QUIT"
                    For Each i As Integer In borrados
                        File.Delete(mensajes(i - 1))
                    Next
                    w.WriteLine("+OK Bye")
                    Exit Do
                Case Else
                    w.WriteLine("-ERR Unknown command")
            End Select
        Loop
    End Sub
End Module

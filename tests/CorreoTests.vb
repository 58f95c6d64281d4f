Imports MimeKit

' The stand-in mail server for a test class: SMTP on port 25, POP3 on port 110, over a mailbox
' folder of its own with the accounts given.
Public Class ServidorCorreo
    Implements IDisposable

    ''' <summary>
    ''' Each fixture gets a new folder under the temp directory, named by a new GUID, so mail from
    ''' one test class never reaches another. The folder exists before the constructor writes into
    ''' it.
    ''' </summary>
    Public ReadOnly Buzon As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "pruebas", "buzon" & Guid.NewGuid().ToString("N"))).FullName
    Private ReadOnly proceso As Process

    Public Sub New()
        ' One account per line, address and then password. The mail program is then started over
        ' this folder with the SMTP and POP3 ports.
        File.WriteAllLines(Path.Combine(Buzon, "cuentas.txt"), {"central@empresa.example clave1", "caja@empresa.example clave2",
                                                                "info@empresa.example <SMTP_PASSWORD>", "licencias@empresa.example clave3", "<SMTP_USER> <SMTP_PASSWORD>"})
        proceso = Lanzar("Correo.exe", Buzon, "25", "110")
    End Sub

    ' The messages in an address's mailbox, oldest first.
    Public Function Mensajes(ByVal direccion As String) As MimeMessage()
        ' Each address has its own subfolder with one .eml file per message; with no subfolder
        ' nothing has arrived yet, so the result is an empty array.
        Dim c = Path.Combine(Buzon, direccion)
        If Not Directory.Exists(c) Then Return {}
        ' Each file is parsed by MimeKit as a whole MIME message.
        Return Directory.GetFiles(c).OrderBy(Function(f) f).Select(Function(f) MimeMessage.Load(f)).ToArray()
    End Function

    ' Puts a message straight into a mailbox, with that header and an attachment of that name.
    Public Sub Dejar(ByVal direccion As String, ByVal cabecera As String, ByVal adjunto As String, Optional ByVal n As Integer = 1)
        ' Creates the address's subfolder when needed, so mail can be left for an account that has
        ' received nothing yet.
        Dim c = Directory.CreateDirectory(Path.Combine(Buzon, direccion)).FullName
        For i As Integer = 1 To n
            Dim m As New MimeMessage()
            m.From.Add(MailboxAddress.Parse("caja@empresa.example"))
            m.To.Add(MailboxAddress.Parse(direccion))
            ' An empty header string leaves X-DALMEMEX out, which gives a message without that
            ' header.
            If cabecera <> "" Then m.Headers.Add("X-DALMEMEX", cabecera)
            Dim cuerpo As New BodyBuilder()
            ' The content is "dato " plus the message's number, for example "dato 1" for the
            ' first, sent base64 encoded.
            CType(cuerpo.Attachments.Add(adjunto, System.Text.Encoding.UTF8.GetBytes("dato " & i)), MimePart).ContentTransferEncoding = ContentEncoding.Base64
            m.Body = cuerpo.ToMessageBody()
            ' Writes the message in MIME form straight into the mailbox folder, without going
            ' through SMTP.
            m.WriteTo(Path.Combine(c, "0" & Guid.NewGuid().ToString("N") & ".eml"))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stops the mail program when xUnit disposes of the fixture after the class's last test.
        Parar(proceso)
    End Sub
End Class

' The mail jobs of NetPwInterno, each class created by its ProgId, against the stand-in server.
Public Class CorreoTests
    Implements IClassFixture(Of ServidorCorreo)

    ''' <summary>
    ''' One instance is shared by every test of the class, so a mailbox may still hold messages that
    ''' an earlier test left.
    ''' </summary>
    Private ReadOnly servidor As ServidorCorreo
    ''' <summary>
    ''' The object is created by ProgId and called late bound through Object, so argument and return
    ''' types are settled at run time.
    ''' </summary>
    Private ReadOnly com As Object = CreateObject("NetPwInterno.Comunicaciones")

    Public Sub New(ByVal s As ServidorCorreo)
        servidor = s
    End Sub

    ''' <summary>
    ''' Writes a file under an "enviar" folder of the current directory and returns its full path,
    ''' for use as an attachment.
    ''' </summary>
    Private Function Fichero(ByVal nombre As String, ByVal texto As String) As String
        Dim f = Path.Combine(Directory.CreateDirectory("enviar").FullName, nombre)
        File.WriteAllText(f, texto)
        Return f
    End Function

    <Fact>
    Public Sub DatosGenerales_IdaYVuelta()
        Dim c = Carpeta()
        ' Two messages wait before the send. The receive must leave the first on the server, and
        ' the attachment name of the second points outside the folder.
        servidor.Dejar("central@empresa.example", "V8.4mail", "otro.txt")
        servidor.Dejar("central@empresa.example", "v8.2datos", "../fuera/y.txt")
        ' An empty string from the job means success; the mail goes to central with datos.txt
        ' attached.
        Assert.Equal("", com.DatosGeneralesEnviar("central@empresa.example", Fichero("datos.txt", "configuración"), "127.0.0.1", 25,
                                                  "caja@empresa.example", "caja@empresa.example", "clave2"))
        Dim recibidos = Directory.CreateDirectory(Path.Combine(c, "recibidos")).FullName
        ' The receive saves the sent datos.txt and also y.txt, reduced to its file name so that it
        ' lands in recibidos rather than in ../fuera; that makes two files in all. The lower-case
        ' v8.2datos header is still picked up.
        Assert.Equal("", com.DatosGeneralesRecibir(recibidos, "central@empresa.example", "clave1", "127.0.0.1", 110, False))
        Assert.Equal("configuración", File.ReadAllText(Path.Combine(recibidos, "datos.txt")))
        Assert.Equal("dato 1", File.ReadAllText(Path.Combine(recibidos, "y.txt")))
        Assert.Equal(2, Directory.GetFiles(recibidos).Length)
        ' Only the V8.4mail message is left, so the received messages were deleted from the
        ' mailbox and the other one was left in place.
        Dim quedan = servidor.Mensajes("central@empresa.example")
        Assert.Equal("V8.4mail", Assert.Single(quedan).Headers("X-DALMEMEX"))
    End Sub

    <Fact>
    Public Sub Arqueos_SoloLaCajaPedida()
        Dim c = Carpeta()
        ' Two cash counts are sent to one address, each with its register number as the first
        ' argument.
        Assert.Equal("", com.ArqueosEnviar("3", "licencias@empresa.example", Fichero("arqueo3.txt", "tres"), "127.0.0.1", 25,
                                           "caja@empresa.example", "caja@empresa.example", "clave2"))
        Assert.Equal("", com.ArqueosEnviar("4", "licencias@empresa.example", Fichero("arqueo4.txt", "cuatro"), "127.0.0.1", 25,
                                           "caja@empresa.example", "caja@empresa.example", "clave2"))
        ' Asking for register 3 returns SI and saves only arqueo3.txt. Register 4's message stays
        ' on the server with header V8.2ARQUEOCAJA4, and a second call with nothing left for 3
        ' returns an empty string.
        Assert.Equal("SI", com.ArqueosRecibir("3", c, "licencias@empresa.example", "clave3", "127.0.0.1", 110, False))
        Assert.Equal("tres", File.ReadAllText(Path.Combine(c, "arqueo3.txt")))
        Assert.False(File.Exists(Path.Combine(c, "arqueo4.txt")))
        Assert.Equal("V8.2ARQUEOCAJA4", Assert.Single(servidor.Mensajes("licencias@empresa.example")).Headers("X-DALMEMEX"))
        Assert.Equal("", com.ArqueosRecibir("3", c, "licencias@empresa.example", "clave3", "127.0.0.1", 110, False))
    End Sub

    <Fact>
    Public Sub Visual_CancelarDetieneElBucle()
        Dim c = Carpeta()
        ' Two hundred messages keep the receive loop busy long enough for the cancel button to be
        ' clicked while it runs.
        servidor.Dejar("caja@empresa.example", "V8.2DATOS", "d.txt", 200)
        ' On a pool thread, waits for the progress window titled with the account, then clicks
        ' that form's only button on its UI thread.
        Dim cancelar = Threading.Tasks.Task.Run(
            Sub()
                Dim f = Esperar(Of Form)(Function(x) x.Text = "Recibiendo datos de caja@empresa.example")
                EnUI(f, Sub() Controles(f).OfType(Of Button).Single().PerformClick())
            End Sub)
        ' The visual receive, selected by the last argument True, runs through EnHilo while the
        ' other task cancels it; it still returns an empty string.
        Assert.Equal("", EnHilo(Function() com.DatosGeneralesRecibir(c, "caja@empresa.example", "clave2", "127.0.0.1", 110, False, True)))
        cancelar.Wait()
        ' Some of the 200 messages remain, which shows the loop stopped early, and no frmCom form
        ' is left open.
        Assert.NotEmpty(servidor.Mensajes("caja@empresa.example"))
        Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(x) x.GetType().Name = "frmCom")
    End Sub

    <Fact>
    Public Sub Errores_DelServidorYSinServidor()
        ' Errors come back as the returned text: a bad password for POP3 or SMTP gives the
        ' authentication message, and port 1 gives a non-empty error for both sending and
        ' receiving.
        Assert.Contains("Authentication failed", com.DatosGeneralesRecibir(Carpeta(), "central@empresa.example", "mala", "127.0.0.1", 110, False))
        Assert.Contains("Authentication", com.ArqueosEnviar("3", "central@empresa.example", Fichero("a.txt", "a"), "127.0.0.1", 25,
                                                           "caja@empresa.example", "caja@empresa.example", "mala"))
        Assert.NotEqual("", com.DatosGeneralesEnviar("central@empresa.example", Fichero("a.txt", "a"), "127.0.0.1", 1, "caja@empresa.example", "caja@empresa.example", "clave2"))
        Assert.NotEqual("", com.ArqueosRecibir("3", Carpeta(), "central@empresa.example", "clave1", "127.0.0.1", 1, False))
    End Sub

    <Fact>
    Public Sub EnviarInformeErrores_RellenaLaPlantilla()
        Carpeta()
        Dim correo = CreateObject("NetPwInterno.CorreoElectronico")
        ' Each @ marker of the template is replaced by the matching property, and @Hoy by today's
        ' long date.
        correo.FicheroHTML = Fichero("plantilla.html", "<p>@Cliente @NumeroSerie @IDmaquina @NombreComercial @ClaveSeguridad @Errores @Hoy</p>")
        correo.NombreCliente = "Bar Pepe"
        correo.NumeroSerie = "S-123"
        correo.IDMaquina = "M-9"
        correo.NombreComercial = "Pepe SL"
        correo.ClaveSeguridad = "K-77"
        correo.Errores = "E-1"
        correo.CorreoElectronico = "cliente@empresa.example"
        Assert.Equal("", correo.EnviarInformeErrores())
        Dim copia = Assert.Single(servidor.Mensajes("copia@distribuidor.example"))
        Assert.Equal("CLAVE DE SEGURIDAD: S-123", copia.Subject)
        Assert.Contains("<p>Bar Pepe S-123 M-9 Pepe SL K-77 E-1 " & Date.Now.ToLongDateString() & "</p>", copia.HtmlBody)
        Assert.Single(servidor.Mensajes("cliente@empresa.example"))
    End Sub

    <Fact>
    Public Sub EnviarEmailGeneral_ConYSinAdjunto()
        Dim correo = CreateObject("NetPwInterno.CorreoElectronico")
        Carpeta()
        ' Sent once with an attachment and once with an empty attachment path, which gives a
        ' message without one.
        Assert.Equal("", correo.EnviarEmailGeneral("general@empresa.example", "Asunto ñ", "Cuerpo", Fichero("anexo.txt", "anexo"), "127.0.0.1", 25,
                                                   "caja@empresa.example", "caja@empresa.example", "clave2"))
        Assert.Equal("", correo.EnviarEmailGeneral("general@empresa.example", "Sin anexo", "Cuerpo", "", "127.0.0.1", 25,
                                                   "caja@empresa.example", "caja@empresa.example", "clave2"))
        Dim m = servidor.Mensajes("general@empresa.example")
        ' The test expects the two messages in the order they were sent.
        Assert.Equal({"Asunto ñ", "Sin anexo"}, m.Select(Function(x) x.Subject))
        Assert.Equal("anexo.txt", CType(Assert.Single(m(0).Attachments), MimePart).FileName)
        Assert.Empty(m(1).Attachments)
        ' Without an attachment the body arrives as the plain-text part.
        Assert.Equal("Cuerpo", m(1).TextBody.Trim())
    End Sub
End Class

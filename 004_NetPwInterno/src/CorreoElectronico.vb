#Region "Imports"
Imports system.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Text
Imports System.Xml.Serialization
#End Region

''' <summary>
''' The three GUID constants give COM clients fixed identities for the class, its interface and its
''' events, so changing them breaks clients that are already registered against them.
''' </summary>
<ComClass(CorreoElectronico.ClassId, CorreoElectronico.InterfaceId, CorreoElectronico.EventsId)> _
Public Class CorreoElectronico

#Region "GUID de COM"
    Public Const ClassId As String = "c8fa2b33-46c4-447e-b0c9-b29518df95e0"
    Public Const InterfaceId As String = "ec180738-fe65-4cdf-9a4f-dd1761c75f39"
    Public Const EventsId As String = "3b191690-3b56-4473-8d09-2bd080c16bd5"
#End Region

    '****************************************************
    'Devuelve "" si el correo se ha podido enviar,
    'en caso contrario, devuelve el texto del error
    '****************************************************
    Dim newFicheroHTML As String
    Dim newNombreCliente As String
    Dim newNumeroSerie As String
    Dim newIDMaquina As String
    Dim newNombreComercial As String
    Dim newClaveSeguridad As String
    Dim newCorreoElectronico As String
    ''' <summary>
    ''' Backing fields for the properties below; each stays Nothing until its property is set, and
    ''' EnviarInformeErrores reads them all when it sends.
    ''' </summary>
    Dim newErrores As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Path of the HTML template, read as UTF-8 each time EnviarInformeErrores runs, so it must
    ''' point to a readable file before that call.
    ''' </summary>
    Public Property FicheroHTML() As String
        Get
            Return newFicheroHTML
        End Get
        Set(ByVal value As String)
            newFicheroHTML = value
        End Set
    End Property
    Public Property NombreCliente() As String
        Get
            Return newNombreCliente
        End Get
        Set(ByVal value As String)
            newNombreCliente = value
        End Set
    End Property
    Public Property NumeroSerie() As String
        Get
            Return newNumeroSerie
        End Get
        Set(ByVal value As String)
            newNumeroSerie = value
        End Set
    End Property
    Public Property IDMaquina() As String
        Get
            Return newIDMaquina
        End Get
        Set(ByVal value As String)
            newIDMaquina = value
        End Set
    End Property
    Public Property NombreComercial() As String
        Get
            Return newNombreComercial
        End Get
        Set(ByVal value As String)
            newNombreComercial = value
        End Set
    End Property
    Public Property ClaveSeguridad() As String
        Get
            Return newClaveSeguridad
        End Get
        Set(ByVal value As String)
            newClaveSeguridad = value
        End Set
    End Property
    Public Property CorreoElectronico() As String
        Get
            Return newCorreoElectronico
        End Get
        Set(ByVal value As String)
            newCorreoElectronico = value
        End Set
    End Property
    Public Property Errores() As String
        Get
            Return newErrores
        End Get
        Set(ByVal value As String)
            newErrores = value
        End Set
    End Property


    ''' <summary>
    ''' Fills the template from the properties and sends it as an HTML mail to CorreoElectronico
    ''' with a blind copy; it returns "" on success, or ex.ToString, the full exception text with
    ''' stack trace, on any failure.
    ''' </summary>
    Public Function EnviarInformeErrores() As String
        Try
            Dim Correo As New System.Net.Mail.MailMessage
            ' The read is inside the Try, so a missing template comes back as returned error text
            ' rather than as an exception.
            Dim Texto As String = My.Computer.FileSystem.ReadAllText(FicheroHTML, System.Text.Encoding.UTF8)
            ' Replacements run one after another with the case-sensitive default, so the template
            ' must spell each token exactly, such as @IDmaquina, and a value that contains a later
            ' token, such as a client name with "@Errores", gets that token replaced too.
            Texto = Replace(Texto, "@Cliente", NombreCliente)
            Texto = Replace(Texto, "@NumeroSerie", NumeroSerie)
            Texto = Replace(Texto, "@IDmaquina", IDMaquina)
            Texto = Replace(Texto, "@NombreComercial", NombreComercial)
            Texto = Replace(Texto, "@ClaveSeguridad", ClaveSeguridad)
            Texto = Replace(Texto, "@Errores", Errores)
            ' @Hoy becomes the send date as a long date in the current culture.
            Texto = Replace(Texto, "@Hoy", Date.Now.ToLongDateString)
            Dim Smpt As New System.Net.Mail.SmtpClient
            With Correo
                .From = New MailAddress("info@empresa.example", "Info de Empresa")
                ' Adding an empty or malformed address throws, and the Catch turns it into the
                ' returned text.
                .[To].Add(CorreoElectronico)
                .Bcc.Add("copia@distribuidor.example")
                ' For example, NumeroSerie "A123" gives the subject "CLAVE DE SEGURIDAD: A123".
                .Subject = "CLAVE DE SEGURIDAD: " & NumeroSerie
                .Body = Texto
                .IsBodyHtml = True
                .Priority = MailPriority.Normal
            End With
            ' Server, port 25, no SSL and the account are all fixed here, unlike
            ' EnviarEmailGeneral, which takes them as parameters.
            Smpt.Host = "smtp.empresa.example"
            Smpt.Port = 25
            Smpt.EnableSsl = False
            Smpt.Credentials = New System.Net.NetworkCredential("info@empresa.example", "<SMTP_PASSWORD>")
            Smpt.Send(Correo)
            Return ""
        Catch ex As Exception
            Return ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Sends a plain-text UTF-8 mail with an optional attachment, using the server and account
    ''' passed in; it returns "" on success or only ex.Message on failure.
    ''' </summary>
    Public Function EnviarEmailGeneral(ByVal EmailDestino As String, ByVal Asunto As String, ByVal Mensaje As String, ByVal FullPathFileDatosAnexos As String, ByVal smtpClienteHost As String, ByVal smtpClientPort As Integer, ByVal EmailOrigen As String, ByVal EmailCuenta As String, ByVal passwordMail As String) As String

        Dim correo As New Mail.MailMessage()
        ' This and the host check below run before the Try, so an invalid port or a Nothing host
        ' reaches the caller as an exception instead of as returned text.
        Dim smtp As New Mail.SmtpClient(smtpClienteHost, smtpClientPort)

        '###################################
        'Configuraciones particulares según proveedor gmail
        '###################################
        If smtpClienteHost.ToLower = "smtp.gmail.com" Then
            smtp.EnableSsl = True
            smtp.Timeout = 10000
            smtp.DeliveryMethod = SmtpDeliveryMethod.Network
            smtp.UseDefaultCredentials = False
        End If

        Try

            With correo
                .From = New MailAddress(EmailOrigen)
                .To.Add(EmailDestino)
                .Subject = Asunto
                .SubjectEncoding = System.Text.Encoding.UTF8
                .Body = Mensaje
                .BodyEncoding = System.Text.Encoding.UTF8
                .IsBodyHtml = False
                ' VB compares Nothing as "", so no attachment is added when the path is Nothing or
                ' empty.
                If FullPathFileDatosAnexos > "" Then
                    ' The Attachment opens the file at once, so a bad path throws here and is
                    ' caught.
                    .Attachments.Add(New System.Net.Mail.Attachment(FullPathFileDatosAnexos))
                End If
                .Headers.Add("X-DALMEMEX", "V8.4mail")
                ' Asks the server for a delivery notice only when delivery fails.
                .DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure

            End With

            smtp.Credentials = New System.Net.NetworkCredential(EmailCuenta, passwordMail)
            smtp.Send(correo)
            Return ""
        Catch ex As Exception
            Return ex.Message
        Finally
            ' Runs on both paths and disposes the attachments first, which releases the attached
            ' file.
            correo.Attachments.Dispose()
            correo.Dispose()
            correo = Nothing
            smtp = Nothing
        End Try

    End Function
End Class

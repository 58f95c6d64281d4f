Imports System.Net.Mail
Imports OpenPop.Pop3
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' These three GUIDs must stay equal to ClassId, InterfaceId and EventsId below, since COM clients
''' bind to them.
''' </summary>
<ComClass("fb87f482-0fb5-499f-b6fe-8db05ba4dd35", "7a13ff4d-680b-46d8-a8d4-545c8b41e4c3", "b82f064f-9938-4208-89d5-fd6d66b72032")> _
Public Class Comunicaciones

    Public Const ClassId As String = "fb87f482-0fb5-499f-b6fe-8db05ba4dd35"
    Public Const InterfaceId As String = "7a13ff4d-680b-46d8-a8d4-545c8b41e4c3"
    Public Const EventsId As String = "b82f064f-9938-4208-89d5-fd6d66b72032"

    ''' <summary>
    ''' Envia los datos de la configuracion de la caja al emailCentral
    ''' </summary>
    ''' <param name="EmailDestino">Email de la central para envio de los datos de la caja</param>
    ''' <param name="FullPathFileDatos">El fichero de datos que se adjunta</param>
    ''' <returns>Si la función es correcta devuelve una cadena vacia , caso contrario un mensaje explicativo del error</returns>
    ''' <remarks></remarks>
    Function DatosGeneralesEnviar(ByVal EmailDestino As String, ByVal FullPathFileDatos As String, ByVal smtpClienteHost As String, _
                                  ByVal smtpClientPort As Integer, ByVal EmailOrigen As String, ByVal EmailCuenta As String, _
                                  ByVal passwordMail As String) As String
        'Declaracion de variables para el SMTPClient.Send 
        Dim MIMEMail As New MailMessage
        Dim theSmtpClient As New SmtpClient(smtpClienteHost, smtpClientPort)
        Try
            With MIMEMail
                .From = New MailAddress(EmailOrigen)
                .To.Add(EmailDestino) 'Agregamos el Mail del Destinatario
                .Subject = "DATOS GENERALES " & FormatDateTime(Now, DateFormat.GeneralDate) 'Asunto con la fecha actual en formato "General Date"
                .Body = "" ' cuerpo 
                .IsBodyHtml = False
                .Attachments.Add(New Attachment(FullPathFileDatos))
                ' DatosGeneralesRecibir selects messages by this exact header and value, so change
                ' both places together.
                .Headers.Add("X-DALMEMEX", "V8.2DATOS")

            End With


            ' Autentificar el dominio ' Usario y clave 
            theSmtpClient.Credentials = New System.Net.NetworkCredential(EmailCuenta, passwordMail)

            ' Any failure, from the address, the attachment or the server, ends up in the Catch,
            ' and the caller gets its message instead of an empty string.
            theSmtpClient.Send(MIMEMail)
            Return ("")
        Catch ex As Exception
            Return (ex.Message)
        Finally
            ' This runs on success and on failure, and it closes the stream the attachment opened
            ' on FullPathFileDatos.
            MIMEMail.Attachments.Dispose()
            MIMEMail.Dispose()
            MIMEMail = Nothing
            theSmtpClient = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Recibe los datos de la configuracion de la caja desde el EmailCentral
    ''' </summary>
    ''' <param name="FullPathFileDatos">El directorio donde se graban los ficheros de datos</param>
    ''' <param name="EmailOrigen">Email Central que envio los datos</param>
    ''' <returns>Si la función es correcta devuelve una cadena vacia , caso contrario un mensaje explicativo del error</returns>
    ''' <remarks></remarks>
    Public Function DatosGeneralesRecibir(ByVal FullPathFileDatos As String, ByVal EmailOrigen As String, ByVal passwordMail As String, ByVal pop3ClienteHost As String, _
                                 ByVal pop3ClientPort As Integer, ByVal pop3UseSSL As Boolean, _
                                  Optional ByVal Visual As Boolean = False, Optional ByVal OwnerHandle As Integer = 0) As String
        Dim i As Integer
        Dim Pop3Client As New Pop3Client
        Dim frm As New frmCom
        Dim TotalMensajes As Integer
        ' Connect to the server, and authenticate 

        Try
            If Pop3Client.Connected Then
                Pop3Client.Disconnect()
            End If
            Pop3Client.Connect(pop3ClienteHost, pop3ClientPort, pop3UseSSL)
            Pop3Client.Authenticate(EmailOrigen, passwordMail)
            ' Get the number of messages on the POP server
            TotalMensajes = Pop3Client.GetMessageCount()

            If Visual = True Then
                Cursor.Current = Cursors.WaitCursor
                ' A handle of 0 means the progress form has no owner window.
                If OwnerHandle = 0 Then
                    frm.Show()
                Else
                    frm.Show(MyOwner(OwnerHandle))
                End If

                ' The loop sets Value from 1 to TotalMensajes, so it never goes past Maximum. With
                ' no messages the loop never runs.
                frm.ProgressBar1.Maximum = TotalMensajes
                frm.Text = "Recibiendo datos de " & EmailOrigen
            End If
            ' Mensaje inicio 1 hasta el mensaje que haya en el correo 
            For i = 1 To TotalMensajes

                If Visual = True Then
                    ' A cancel returns an empty string, the same as success, and any messages
                    ' already marked for deletion are still removed when the session ends.
                    If frm.DialogResult = DialogResult.Cancel Then
                        Pop3Client.Disconnect()
                        Cursor.Current = Cursors.Default
                        Return ("")
                    End If

                    frm.GroupBox1.Text = i & " de " & TotalMensajes
                    frm.ProgressBar1.Value = i
                End If
                ' This lets the progress form repaint and register a cancel between messages.
                Application.DoEvents()
                Dim adjuntoGrabado As Boolean = False
                ' Only the headers are downloaded here. The full message is fetched only when the
                ' header matches.
                Dim encabezado As OpenPop.Mime.Header.MessageHeader = Pop3Client.GetMessageHeaders(i)

                For Each key As String In encabezado.UnknownHeaders
                    Dim values As String() = encabezado.UnknownHeaders.GetValues(key)

                    For Each value As String In values
                        ' Both the header name and its value are compared in upper case, so their
                        ' case in the received mail does not matter.
                        If key.ToUpper = "X-DALMEMEX" And value.ToUpper = "V8.2DATOS" Then
                            Dim mensaje As OpenPop.Mime.Message = Pop3Client.GetMessage(i)
                            For Each adjunto As OpenPop.Mime.MessagePart In mensaje.FindAllAttachments
                                ' An attachment with no usable name, or one whose name would
                                ' resolve outside the folder, is skipped.
                                Dim filewrite As FileInfo = RutaAdjunto(FullPathFileDatos, adjunto.FileName)
                                If filewrite Is Nothing Then Continue For
                                adjunto.SaveToFile(filewrite)
                                adjuntoGrabado = True
                            Next


                        End If

                    Next


                Next

                ' A message is deleted only if at least one attachment was saved. A matching
                ' message with no attachments stays on the server.
                If adjuntoGrabado = True Then Pop3Client.DeleteMessage(i)


            Next

            ' Under POP3, deletions are committed when the session closes with QUIT. If an
            ' exception skips this line, the marked messages stay on the server.
            Pop3Client.Disconnect()
            Cursor.Current = Cursors.Default
            Return ("")
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Return ex.Message
        Finally
            ' This runs on every path, including cancel and error, so the progress form never
            ' stays open.
            frm.Close()
            frm = Nothing
            Pop3Client = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Envia los datos de la caja al emailCentral
    ''' </summary>
    ''' <param name="EmailDestino">Email de la central para envio de los datos de la caja</param>
    ''' <param name="FullPathFileDatos">El fichero de datos que se adjunta</param>
    ''' <returns>Si la función es correcta devuelve una cadena vacia , caso contrario un mensaje explicativo del error</returns>
    ''' <remarks></remarks>
    Function ArqueosEnviar(ByVal NumeroCaja As String, ByVal EmailDestino As String, ByVal FullPathFileDatos As String, ByVal smtpClienteHost As String, _
                                  ByVal smtpClientPort As Integer, ByVal EmailOrigen As String, ByVal EmailCuenta As String, _
                                  ByVal passwordMail As String) As String
        'Declaracion de variables para el SMTPClient.Send 
        Dim MIMEMail As New MailMessage
        Dim theSmtpClient As New SmtpClient(smtpClienteHost, smtpClientPort)
        Try
            With MIMEMail
                .From = New MailAddress(EmailOrigen)
                .To.Add(EmailDestino) 'Agregamos el Mail del Destinatario
                .Subject = "ARQUEO CAJA " & NumeroCaja & " " & FormatDateTime(Now, DateFormat.GeneralDate) 'Asunto con la fecha actual en formato "General Date"
                .Body = "" ' cuerpo 
                .IsBodyHtml = False
                .Attachments.Add(New Attachment(FullPathFileDatos))
                ' ArqueosRecibir compares the upper-cased received value with this prefix plus its
                ' own NumeroCaja, not upper-cased. For example, "3" gives V8.2ARQUEOCAJA3, but a
                ' number containing lowercase letters would never match.
                .Headers.Add("X-DALMEMEX", "V8.2ARQUEOCAJA" & NumeroCaja)

            End With
            ' Autentificar el dominio ' Usario y clave 
            theSmtpClient.Credentials = New System.Net.NetworkCredential(EmailCuenta, passwordMail)
            theSmtpClient.Send(MIMEMail)
            Return ("")
        Catch ex As Exception
            Return (ex.Message)
        Finally
            MIMEMail.Attachments.Dispose()
            MIMEMail.Dispose()
            MIMEMail = Nothing
            theSmtpClient = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Recibe los datos de la caja desde el EmailCentral
    ''' </summary>
    ''' <param name="NumeroCaja">Número de la caja, permite recuperar el mensaje de la central</param>
    ''' <param name="FullPathFileDatos">El directorio donde se graban los ficheros de datos</param>
    ''' <param name="EmailOrigen">Email Central que envio los datos</param>
    ''' <returns>Si la función es correcta devuelve "SI" en caso de recepcion de mensaje, una cadena vacia si no hay mensaje, caso contrario un mensaje explicativo del error</returns>
    ''' <remarks></remarks>
    Public Function ArqueosRecibir(ByVal NumeroCaja As String, ByVal FullPathFileDatos As String, ByVal EmailOrigen As String, ByVal passwordMail As String, ByVal pop3ClienteHost As String, _
                                 ByVal pop3ClientPort As Integer, ByVal pop3UseSSL As Boolean, _
                                  Optional ByVal Visual As Boolean = False, Optional ByVal OwnerHandle As Integer = 0) As String
        Dim i As Integer
        Dim Pop3Client As New Pop3Client
        Dim frm As New frmCom
        ' The result stays empty unless at least one message produced a saved file, in which case
        ' it becomes "SI".
        Dim Resp As String = ""
        Dim TotalMensajes As Integer
        ' Connect to the server, and authenticate 
        Try
            If Pop3Client.Connected Then
                Pop3Client.Disconnect()
            End If
            Pop3Client.Connect(pop3ClienteHost, pop3ClientPort, pop3UseSSL)
            Pop3Client.Authenticate(EmailOrigen, passwordMail)
            ' Get the number of messages on the POP server
            TotalMensajes = Pop3Client.GetMessageCount()

            If Visual = True Then
                Cursor.Current = Cursors.WaitCursor
                If OwnerHandle = 0 Then
                    frm.Show()
                Else
                    frm.Show(MyOwner(OwnerHandle))
                End If

                frm.ProgressBar1.Maximum = TotalMensajes
                frm.Text = "Recibiendo datos de la caja " & NumeroCaja
            End If
            ' Mensaje inicio 1 hasta el mensaje que haya en el correo 
            For i = 1 To TotalMensajes

                If Visual = True Then
                    If frm.DialogResult = DialogResult.Cancel Then
                        Pop3Client.Disconnect()
                        Cursor.Current = Cursors.Default
                        ' A cancel returns "SI" when files were already saved, since the session
                        ' end above deletes their messages from the server.
                        Return Resp
                    End If

                    frm.GroupBox1.Text = i & " de " & TotalMensajes
                    frm.ProgressBar1.Value = i
                End If
                Application.DoEvents()
                Dim adjuntoGrabado As Boolean = False
                Dim encabezado As OpenPop.Mime.Header.MessageHeader = Pop3Client.GetMessageHeaders(i)

                For Each key As String In encabezado.UnknownHeaders
                    Dim values As String() = encabezado.UnknownHeaders.GetValues(key)

                    For Each value As String In values
                        If key.ToUpper = "X-DALMEMEX" And value.ToUpper = "V8.2ARQUEOCAJA" & NumeroCaja Then
                            Dim mensaje As OpenPop.Mime.Message = Pop3Client.GetMessage(i)
                            For Each adjunto As OpenPop.Mime.MessagePart In mensaje.FindAllAttachments
                                Dim filewrite As FileInfo = RutaAdjunto(FullPathFileDatos, adjunto.FileName)
                                If filewrite Is Nothing Then Continue For
                                adjunto.SaveToFile(filewrite)
                                adjuntoGrabado = True
                            Next
                        End If
                    Next
                Next
                If adjuntoGrabado = True Then
                    Resp = "SI"
                    Pop3Client.DeleteMessage(i)
                End If
            Next


            Pop3Client.Disconnect()
            Cursor.Current = Cursors.Default
            Return Resp
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            Return ex.Message
        Finally
            frm.Close()
            frm = Nothing
            Pop3Client = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Any directory part is stripped from the attachment name, for example "..\x.txt" becomes
    ''' "x.txt". The function returns Nothing for an empty name or for a path outside Carpeta.
    ''' </summary>
    Private Function RutaAdjunto(ByVal Carpeta As String, ByVal NombreFichero As String) As FileInfo
        Dim nombre As String = Path.GetFileName(If(NombreFichero, ""))
        If nombre = "" Then Return Nothing
        ' The trailing backslash stops a sibling such as C:\datos2 from passing as inside
        ' C:\datos.
        Dim baseDir As String = Path.GetFullPath(Carpeta & "\")
        Dim ruta As String = Path.GetFullPath(Carpeta & "\" & nombre)
        ' The length test rejects names like "." that resolve to the folder itself.
        If Not ruta.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) OrElse ruta.Length = baseDir.Length Then Return Nothing
        Return New FileInfo(ruta)
    End Function

    ''' <summary>
    ''' This wraps a window handle from the COM caller so the progress form can be shown owned by
    ''' the caller's window.
    ''' </summary>
    Private Function MyOwner(ByVal Hwnd As Integer) As NativeWindow
        Dim Owner As New NativeWindow
        Dim lW As New System.IntPtr(Hwnd)
        Owner.AssignHandle(lW)
        Return Owner
    End Function
End Class

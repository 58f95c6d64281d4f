''' <summary>
''' Collects licence data for a program installation, stores it in a per-serial INI file, and lets
''' the user request or verify a security key. On load it reads the INI folder, serial number and
''' machine ID from the command line, pre-fills the form from an existing INI and checks Internet
''' access by ping. The key can be requested by e-mail with the INI attached, by copying the INI to
''' a chosen folder, or through a phone dialog. GrabarINI writes the form back to the file before
''' any send, copy or successful check, so the file always carries the current field values.
''' </summary>
Public Class frmMain_old


    Private mConfig As New cIniArray

    ''' <summary>
    ''' The next three fields are filled only from command-line arguments in frmMain_Load; iniFile
    ''' is derived from them there and reused by every save, copy and attachment.
    ''' </summary>
    Private iniPath As String = ""
    Private iniSerie As String = ""
    Private iniIDmaquina As String = ""
    Private iniFile As String = ""
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    'Permite utilizar ENTER en lugar de TAB para cambiar de posición
    Private Sub frmMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Keys.Return converts to the carriage-return character (13), so Enter acts as Tab between
        ' fields.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim comandoIni As String = "/ini:"
        Dim comandoSer As String = "/ser:"
        Dim comandoMaq As String = "/maq:"
        Try
            ' Prefixes are matched case-insensitively via ToLower, but Remove cuts the original
            ' arg, so the value keeps its case: "/INI:C:\Lic" gives iniPath "C:\Lic". A repeated
            ' prefix overwrites the earlier value.
            For Each arg As String In My.Application.CommandLineArgs
                If arg.ToLower.StartsWith(comandoIni) Then
                    iniPath = arg.Remove(0, comandoIni.Length)
                End If
                If arg.ToLower.StartsWith(comandoSer) Then
                    iniSerie = arg.Remove(0, comandoSer.Length)
                End If
                If arg.ToLower.StartsWith(comandoMaq) Then
                    iniIDmaquina = arg.Remove(0, comandoMaq.Length)
                End If
            Next

            ' All three arguments are required. If any is missing the application exits before any
            ' field is shown or filled.
            If iniPath = "" Or iniSerie = "" Or iniIDmaquina = "" Then
                Application.Exit()
                Exit Sub
            End If

            txtPROGNumeroSerie.Text = iniSerie
            txtPROGIdmaquina.Text = iniIDmaquina

            ' With iniPath "C:\Lic" and iniSerie "A12", this gives "C:\Lic\A12.INI". The name is
            ' fixed here, so editing the serial text box later does not rename the file.
            iniFile = iniPath + "\" + iniSerie + ".INI"

            ' Fields are pre-filled only when the INI already exists; otherwise they keep their
            ' designer values.
            If My.Computer.FileSystem.FileExists(iniFile) Then

                txtCorreoElectronico.Text = mConfig.IniGet(iniFile, "Licencia", "eMail", "")
                txtPROGNombreComercial.Text = mConfig.IniGet(iniFile, "Programa", "NombreComercial", "")
                txtPROGClaveSeguridad.Text = mConfig.IniGet(iniFile, "Programa", "Clave", "")
                txtDISCorreoElectronico.Text = mConfig.IniGet(iniFile, "Distribuidor", "eMail", "")

            End If

            ' The ping result decides whether the e-mail button starts enabled.
            ComprobarConexionInternet()

        Catch ex As Exception
            MsgBox(ex.ToString, , "Entrando...")
        End Try
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub butGrabarSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butGrabarSalir.Click
        Try
            ' GrabarINI catches its own exceptions, so Close is reached even if writing fails.
            GrabarINI()
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub ComprobarConexionInternet()
        Try

            ' Send is synchronous and blocks the UI thread until a reply or timeout. A non-success
            ' status disables e-mail, but an exception leaves the label and button as they were.
            Dim hacerPing As New Net.NetworkInformation.Ping
            Dim resultado As Net.NetworkInformation.PingReply = hacerPing.Send("www.licencias.example")
            If resultado.Status = Net.NetworkInformation.IPStatus.Success Then
                lblConexionInternetColor.BackColor = Color.Green
                lblConexionInternet.Text = "Conexión a Internet OK"

                butEnviarEmail.Enabled = True
            Else
                lblConexionInternetColor.BackColor = Color.Red
                lblConexionInternet.Text = "No existe conexión a Internet"
                butEnviarEmail.Enabled = False
            End If

        Catch ex As Exception
        End Try


    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub lblConexionInternet_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblConexionInternet.LinkClicked
        ' Lets the user repeat the connectivity check without restarting the form.
        ComprobarConexionInternet()
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub GrabarINI()
        Try
            ' The serial comes from the text box, while IDmaquina comes from the command-line
            ' field, not from txtPROGIdmaquina, even though load puts the same value in both.
            mConfig.IniWrite(iniFile, "Programa", "Serie", txtPROGNumeroSerie.Text)
            mConfig.IniWrite(iniFile, "Programa", "IDmaquina", iniIDmaquina)
            mConfig.IniWrite(iniFile, "Programa", "NombreComercial", txtPROGNombreComercial.Text)
            mConfig.IniWrite(iniFile, "Programa", "Clave", txtPROGClaveSeguridad.Text)
            mConfig.IniWrite(iniFile, "Licencia", "eMail", txtCorreoElectronico.Text)
            mConfig.IniWrite(iniFile, "Distribuidor", "eMail", txtDISCorreoElectronico.Text)
        Catch ex As Exception
        End Try
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub butEnviarFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEnviarFile.Click
        Try
            ' The user must fill the required fields before a folder is offered.
            If ComprobarDatos() = False Then Exit Sub
            Me.FolderBrowserDialog1.Description = "Seleccione la ubicación del Pendrive"
            Me.FolderBrowserDialog1.ShowNewFolderButton = False
            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim ubicacionPEN As String = FolderBrowserDialog1.SelectedPath
                ' The file is saved first so that the copy holds the current field values.
                GrabarINI()
                ' Copied under the same serial-based name. This CopyFile overload does not
                ' overwrite, so an existing file in the target folder raises an exception, which
                ' ends the handler without any message.
                My.Computer.FileSystem.CopyFile(iniFile, ubicacionPEN + "\" + iniSerie + ".INI")
            End If
        Catch ex As Exception

        End Try
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub butEnviarEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEnviarEmail.Click
        Try
            If ComprobarDatos() = False Then Exit Sub

            ' The INI is saved before it is attached, so the message carries the current values.
            GrabarINI()

            Dim SMTPser As New Net.Mail.SmtpClient
            Dim CorreoDEF As New Net.Mail.MailMessage
            Dim cuerpo As String
            cuerpo = "Solicitud automática Clave de Seguridad" & vbCrLf & _
            "---------------------------------------" & vbCrLf & _
             "Fecha: " + DateTime.Now.ToShortDateString + vbCrLf & _
             "Hora: " + DateTime.Now.ToLongTimeString + vbCrLf & _
             "========================================"

            With CorreoDEF
                ' The user's address is the sender and the commercial name is its display name. A
                ' malformed address makes MailAddress throw, which skips sending and leaves the
                ' form open.
                .From = New System.Net.Mail.MailAddress(txtCorreoElectronico.Text, txtPROGNombreComercial.Text)
                ' The request goes only as a blind copy; no To recipient is set.
                .Bcc.Add("solicitudes@licencias.example")
                .Subject = "SOLICITUD CLAVE V8"
                .Attachments.Add(New Net.Mail.Attachment(iniFile))

                .Body = cuerpo
                .BodyEncoding = System.Text.Encoding.UTF8
                .IsBodyHtml = False
                .Priority = Net.Mail.MailPriority.Normal
            End With

            With SMTPser
                .Host = "smtp.licencias.example"
                .Port = 25
                .EnableSsl = False
                .Credentials = New System.Net.NetworkCredential("SMTP_USER", "SMTP_PASSWORD")
                ' On success the confirmation is shown and the form closes. If Send fails, the
                ' Catch keeps the form open with no message.
                .Send(CorreoDEF)
            End With

            MessageBox.Show("Petición Enviada", "Clave de Seguridad", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()

        Catch ex As Exception
        End Try
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub butActivarTelefono_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butActivarTelefono.Click
        If ComprobarDatos() = False Then Exit Sub
        ' After the dialog closes, only an OK result changes the button's caption.
        dActivarTelefono.ShowDialog()
        If dActivarTelefono.DialogResult = Windows.Forms.DialogResult.OK Then
            butActivarTelefono.Text = "900 000 000"
        End If
    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Function ComprobarDatos() As Boolean
        ' Builds one line per missing field, e.g. an empty e-mail and commercial name give "eMail"
        ' and "Nombre Comercial" on separate lines. The security key is not checked here.
        Dim camposFaltantes As String = ""

        ' Trim makes whitespace-only entries count as missing.
        If txtCorreoElectronico.Text.Trim = "" Then
            camposFaltantes = camposFaltantes + "eMail" + vbCrLf
        End If

        If txtPROGNumeroSerie.Text.Trim = "" Then
            camposFaltantes = camposFaltantes + "Número de Serie" + vbCrLf
        End If

        If txtPROGIdmaquina.Text.Trim = "" Then
            camposFaltantes = camposFaltantes + "ID máquina" + vbCrLf
        End If

        If txtPROGNombreComercial.Text.Trim = "" Then
            camposFaltantes = camposFaltantes + "Nombre Comercial" + vbCrLf
        End If


        If camposFaltantes = "" Then
            Return True
        Else
            MessageBox.Show(camposFaltantes, "Faltan los datos:", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

    End Function
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub butComprobar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butComprobar.Click

        ' Checks only that a key was typed; unlike the send buttons, the other fields are not
        ' validated first.
        If txtPROGClaveSeguridad.Text.Trim = "" Then
            MessageBox.Show("Debe introducir la clave que ha recibido por correo electrónico", "Clave de Seguridad", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' The expected key is computed from serial, commercial name and machine ID as they appear
        ' in the text boxes. Editing any of them changes the expected key.
        Dim clave As String = obtenerClaveSeguridad_V8(txtPROGNumeroSerie.Text, txtPROGNombreComercial.Text, txtPROGIdmaquina.Text)

        ' Exact comparison of the untrimmed entry, so surrounding spaces make a correct key fail.
        ' The INI is saved and the form closed only on a match.
        If txtPROGClaveSeguridad.Text = clave Then
            MessageBox.Show("¡ CLAVE CORRECTA !", "Informe Clave", MessageBoxButtons.OK, MessageBoxIcon.Information)
            GrabarINI()
            Me.Close()

        Else
            MessageBox.Show("¡ ERROR DE CLAVE !", "Informe Clave", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A wrong key is cleared and focus returns to its box for another try.
            txtPROGClaveSeguridad.Text = ""
            txtPROGClaveSeguridad.Focus()
        End If

    End Sub
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    '//////////////////////////////////////////////////////////////////////////////////////////////////////////////////


End Class

Imports System.Net.Mail


''' <summary>
''' Form that fills in and saves the licence request held in a per-serial INI file named on the
''' command line, then lets the user send that file by email, copy it to a chosen folder, or check
''' the security key received back.
''' </summary>
Public Class frmMain

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////
    ' Control del Return de un KeyControl como si fuese un TAB
    '/////////////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub frmMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Pressing Enter is turned into a TAB keystroke, so focus moves to the next control
        ' instead of the key being handled by the current one.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' INI helper used for every read and write of iniFile, so all persisted data goes through this
    ''' one instance.
    ''' </summary>
    Private mConfig As New cIniArray
    ''' <summary>
    ''' Set from the command-line switches in frmMain_Load; iniFile is then built from iniPath and
    ''' iniSerie and reused by every save, copy and email.
    ''' </summary>
    Private iniPath As String = ""
    Private iniSerie As String = ""
    Private iniIDmaquina As String = ""
    Private iniFile As String = ""

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each argument is lowercased only for the prefix test, and the value is cut from the
        ' original string, so case is kept: "/INI:C:\Datos" matches "/ini:" and Remove(0, 5) gives
        ' "C:\Datos".
        Dim cfgINIpath As String = "/ini:"
        Dim cfgSERpath As String = "/ser:"
        Dim cfgIDmaquina As String = "/maq:"
        Dim strParam As String

        Try
            For Each strParam In My.Application.CommandLineArgs
                ' Select Case True takes the first prefix that matches. Arguments matching none
                ' are ignored, and a repeated switch overwrites the earlier value.
                Select Case True
                    Case (strParam.ToLower.StartsWith(cfgINIpath))
                        iniPath = strParam.Remove(0, cfgINIpath.Length)
                    Case (strParam.ToLower.StartsWith(cfgSERpath))
                        iniSerie = strParam.Remove(0, cfgSERpath.Length)
                    Case (strParam.ToLower.StartsWith(cfgIDmaquina))
                        iniIDmaquina = strParam.Remove(0, cfgIDmaquina.Length)
                End Select
            Next
            ' All three switches are required. If any is missing the application exits, and Return
            ' skips filling the form.
            If iniPath = "" Or iniSerie = "" Or iniIDmaquina = "" Then
                Application.Exit()
                Return
            End If

            txtPROGNumeroSerie.Text = iniSerie
            txtPROGIdmaquina.Text = iniIDmaquina

            ' Example: iniPath "C:\Datos" and iniSerie "1234" give "C:\Datos\1234.INI".
            iniFile = iniPath & "\" & iniSerie & ".INI"

            ' When the file does not exist yet, the form keeps only the serial and machine ID, and
            ' the other fields start empty.
            If My.Computer.FileSystem.FileExists(iniFile) Then
                txtEmpresa.Text = mConfig.IniGet(iniFile, "Licencia", "Empresa", "")
                txtDireccion.Text = mConfig.IniGet(iniFile, "Licencia", "Direccion", "")
                txtCodigoPostal.Text = mConfig.IniGet(iniFile, "Licencia", "CodigoPostal", "")
                txtPoblacion.Text = mConfig.IniGet(iniFile, "Licencia", "Poblacion", "")
                txtProvincia.Text = mConfig.IniGet(iniFile, "Licencia", "Provincia", "")
                txtNIF.Text = mConfig.IniGet(iniFile, "Licencia", "NIF", "")
                txtTelefono.Text = mConfig.IniGet(iniFile, "Licencia", "Telefono", "")
                txtCorreoElectronico.Text = mConfig.IniGet(iniFile, "Licencia", "eMail", "")

                txtPROGNombreComercial.Text = mConfig.IniGet(iniFile, "Programa", "NombreComercial", "")
                txtPROGClaveSeguridad.Text = mConfig.IniGet(iniFile, "Programa", "Clave", "")

                ' The box is ticked only when the stored value is exactly "True", which is the
                ' text CStr(chkDIS.Checked) writes in GrabarINI.
                chkDIS.Checked = False
                If mConfig.IniGet(iniFile, "Distribuidor", "Existe", "") = "True" Then
                    chkDIS.Checked = True
                End If
                txtDISNombre.Text = mConfig.IniGet(iniFile, "Distribuidor", "Empresa", "")
                txtDISTelefono.Text = mConfig.IniGet(iniFile, "Distribuidor", "Telefono", "")
                txtDISCorreoElectronico.Text = mConfig.IniGet(iniFile, "Distribuidor", "eMail", "")
            End If
            ' Runs whether or not the INI was found, so the email button's state is always set
            ' from a fresh ping at start-up.
            ComprobarConexionInternet()

        Catch ex As Exception
            ' Any error while loading is shown in full, and the form stays open with whatever
            ' fields were already filled.
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Entrando...")
        End Try
    End Sub

    Private Sub butGrabarSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butGrabarSalir.Click
        Try

            ' GrabarINI catches its own errors, so Close runs even when a write fails.
            GrabarINI()
            Me.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Pings the licence host once. The result sets the status colour and text, and decides whether
    ''' the email button is usable. If Send throws, for example because the name cannot be resolved,
    ''' the label and button keep their previous state.
    ''' </summary>
    Private Sub ComprobarConexionInternet()
        Try
            Dim mPing As New System.Net.NetworkInformation.Ping

            If mPing.Send("www.licencias.example").Status = System.Net.NetworkInformation.IPStatus.Success Then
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

    ''' <summary>
    ''' Lets the user repeat the connectivity check after fixing the connection, which can re-enable
    ''' the email button.
    ''' </summary>
    Private Sub lblConexionInternet_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblConexionInternet.LinkClicked
        ComprobarConexionInternet()
    End Sub

    ''' <summary>
    ''' Writes every field back to iniFile under the same sections and keys frmMain_Load reads.
    ''' "Serie" and "IDmaquina" are also written here, though load does not read them back.
    ''' IDmaquina comes from the command-line value, not the text box.
    ''' </summary>
    Private Sub GrabarINI()
        Try

            mConfig.IniWrite(iniFile, "Programa", "Serie", txtPROGNumeroSerie.Text)
            mConfig.IniWrite(iniFile, "Programa", "IDmaquina", iniIDmaquina)
            mConfig.IniWrite(iniFile, "Programa", "NombreComercial", txtPROGNombreComercial.Text)
            mConfig.IniWrite(iniFile, "Programa", "Clave", txtPROGClaveSeguridad.Text)


            mConfig.IniWrite(iniFile, "Licencia", "Empresa", txtEmpresa.Text)
            mConfig.IniWrite(iniFile, "Licencia", "Direccion", txtDireccion.Text)
            mConfig.IniWrite(iniFile, "Licencia", "CodigoPostal", txtCodigoPostal.Text)
            mConfig.IniWrite(iniFile, "Licencia", "Poblacion", txtPoblacion.Text)
            mConfig.IniWrite(iniFile, "Licencia", "Provincia", txtProvincia.Text)
            mConfig.IniWrite(iniFile, "Licencia", "NIF", txtNIF.Text)
            mConfig.IniWrite(iniFile, "Licencia", "Telefono", txtTelefono.Text)
            mConfig.IniWrite(iniFile, "Licencia", "eMail", txtCorreoElectronico.Text)

            ' CStr of a Boolean gives "True" or "False", which matches the exact "True" comparison
            ' on load.
            mConfig.IniWrite(iniFile, "Distribuidor", "Existe", CStr(chkDIS.Checked))
            mConfig.IniWrite(iniFile, "Distribuidor", "Empresa", txtDISNombre.Text)
            mConfig.IniWrite(iniFile, "Distribuidor", "Telefono", txtDISTelefono.Text)
            mConfig.IniWrite(iniFile, "Distribuidor", "eMail", txtDISCorreoElectronico.Text)


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Validates the data, asks for a destination folder, then saves before copying, so the copied
    ''' file holds the current form values.
    ''' </summary>
    Private Sub butEnviarFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butEnviarFile.Click
        Try
            If ComprobarDatos() = False Then Return

            FolderBrowserDialog1.Description = "Seleccione la ubicación del Pendrive"
            FolderBrowserDialog1.ShowNewFolderButton = False

            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim iniFolder As String = FolderBrowserDialog1.SelectedPath
                GrabarINI()
                ' The copy keeps the source file name. CopyFile without the overwrite flag throws
                ' if that file already exists in the folder, which ends the handler without
                ' copying.
                My.Computer.FileSystem.CopyFile(iniFile, iniFolder & "\" & iniSerie & ".INI")
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Validates, saves, then mails the saved INI as an attachment. The customer's address is the
    ''' sender and the only recipient is in Bcc. An invalid address makes the MailAddress
    ''' constructor throw, so nothing is sent and no confirmation appears.
    ''' </summary>
    Private Sub butEnviarEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butEnviarEmail.Click
        Try
            If ComprobarDatos() = False Then Return

            GrabarINI()

            Dim mSMTP As New SmtpClient
            Dim e_msg As New MailMessage
            Dim lstrCuerpoEmail As String

            ' The body carries only the request date and time. The licence data travels in the
            ' attached INI.
            lstrCuerpoEmail = "Solicitud automática Clave de Seguridad" & vbCrLf & _
                              "---------------------------------------" & vbCrLf & _
                              "Fecha: " & Date.Now.ToShortDateString & vbCrLf & _
                              "Hora: " & Date.Now.ToLongTimeString & vbCrLf & _
                              "========================================"

            With e_msg

                .From = New MailAddress(txtCorreoElectronico.Text, txtEmpresa.Text)
                .Bcc.Add("solicitudes@licencias.example")
                .Subject = "SOLICITUD CLAVE V8"
                .Attachments.Add(New Attachment(iniFile))
                .Body = lstrCuerpoEmail


                .BodyEncoding = System.Text.Encoding.UTF8
                .IsBodyHtml = False
                .Priority = MailPriority.Normal

            End With

            With mSMTP
                .Host = "smtp.licencias.example"
                .Port = 25
                .EnableSsl = False
                .Credentials = New System.Net.NetworkCredential("<SMTP_USER>", "<SMTP_PASSWORD>")
                .Send(e_msg)
            End With

            ' Reached only if Send did not throw, so the confirmation and Close mean the server
            ' accepted the message.
            MessageBox.Show("Petición Enviada", "Clave de Seguridad", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Me.Close()


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' After the data passes validation, the activation dialog is shown. Only an OK result replaces
    ''' the button caption with the fixed text below.
    ''' </summary>
    Private Sub butActivarTelefono_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butActivarTelefono.Click
        If ComprobarDatos() = False Then Return

        dActivarTelefono.ShowDialog()
        If dActivarTelefono.DialogResult = Windows.Forms.DialogResult.OK Then
            butActivarTelefono.Text = "900 123 456"
        End If

    End Sub

    ''' <summary>
    ''' Collects one line per required field that is empty after Trim, so whitespace-only input
    ''' counts as missing. Example: empty NIF and Teléfono give "NIF" and "Teléfono" on separate
    ''' lines, a warning, and False. The three distributor fields are only checked when chkDIS is
    ''' unticked.
    ''' </summary>
    Private Function ComprobarDatos() As Boolean
        Dim lstrTexto As String = ""
        If txtEmpresa.Text.Trim = "" Then lstrTexto += "Empresa" & vbCrLf
        If txtDireccion.Text.Trim = "" Then lstrTexto += "Dirección" & vbCrLf
        If txtCodigoPostal.Text.Trim = "" Then lstrTexto += "Codigo Postal" & vbCrLf
        If txtPoblacion.Text.Trim = "" Then lstrTexto += "Población" & vbCrLf
        If txtProvincia.Text.Trim = "" Then lstrTexto += "Provincia" & vbCrLf
        If txtNIF.Text.Trim = "" Then lstrTexto += "NIF" & vbCrLf
        If txtTelefono.Text.Trim = "" Then lstrTexto += "Teléfono" & vbCrLf
        If txtCorreoElectronico.Text.Trim = "" Then lstrTexto += "eMail" & vbCrLf

        If txtPROGNumeroSerie.Text.Trim = "" Then lstrTexto += "Número de Serie" & vbCrLf
        If txtPROGIdmaquina.Text.Trim = "" Then lstrTexto += "ID máquina" & vbCrLf
        If txtPROGNombreComercial.Text.Trim = "" Then lstrTexto += "Nombre Comercial" & vbCrLf

        If chkDIS.Checked = False Then
            If txtDISNombre.Text.Trim = "" Then lstrTexto += "Nombre Distribuidor" & vbCrLf
            If txtDISTelefono.Text.Trim = "" Then lstrTexto += "Teléfono Distribuidor" & vbCrLf
            If txtDISCorreoElectronico.Text.Trim = "" Then lstrTexto += "eMail Distribuidor" & vbCrLf
        End If

        If lstrTexto = "" Then
            Return True
        End If

        MessageBox.Show(lstrTexto, "Faltan los datos:", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Return False
    End Function


    ''' <summary>
    ''' An empty or whitespace-only key only prompts the user. Otherwise the untrimmed text is
    ''' compared, case-sensitively, with the value obtenerClaveSeguridad_V8 returns for the serial,
    ''' trade name and machine ID boxes.
    ''' </summary>
    Private Sub butComprobar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butComprobar.Click
        If txtPROGClaveSeguridad.Text.Trim = "" Then
            MessageBox.Show("Debe introducir la clave que ha recibido por correo electrónico", "Clave de Seguridad", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf txtPROGClaveSeguridad.Text = obtenerClaveSeguridad_V8(txtPROGNumeroSerie.Text, txtPROGNombreComercial.Text, txtPROGIdmaquina.Text) Then

            ' On a match the key is saved with the rest of the data and the form closes.
            MessageBox.Show("¡ CLAVE CORRECTA !", "Informe Clave", MessageBoxButtons.OK, MessageBoxIcon.Information)

            GrabarINI()
            Me.Close()
        Else
            MessageBox.Show("¡ ERROR DE CLAVE !", "Informe Clave", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On a mismatch the key box is cleared and focused for another attempt, and nothing is
            ' saved.
            txtPROGClaveSeguridad.Text = ""
            txtPROGClaveSeguridad.Focus()
        End If

    End Sub

End Class

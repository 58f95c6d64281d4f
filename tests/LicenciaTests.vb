Imports V8ActivarLicencia

Public Class LicenciaTests
    Implements IClassFixture(Of ServidorCorreo)

    ''' <summary>
    ''' The shared mail fixture, from which the program's request mail is read back.
    ''' </summary>
    Private ReadOnly servidor As ServidorCorreo
    ''' <summary>
    ''' Thread of the running program; Abrir sets it and Cerrar or Terminar ends it.
    ''' </summary>
    Private programa As Threading.Thread
    ''' <summary>
    ''' Path of the INI copy the current program works on, read back after the program ends.
    ''' </summary>
    Private ini As String

    Public Sub New(ByVal s As ServidorCorreo)
        servidor = s
    End Sub

    ' Starts the program on a copy of the example INI, with the fields of the Distribuidor section
    ' and the key as given.
    Private Function Abrir(Optional ByVal distribuidor As String = "Distribuciones Centro") As frmMain
        Dim c = Carpeta()
        ini = Path.Combine(c, "S-0001.INI")
        ' The example INI lies four folders above the test binaries, in the program's ejemplo
        ' folder.
        Dim ejemplo = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "003_V8ActivarLicencia", "ejemplo", "S-0001.INI")
        ' Replacing the distributor's name lets a test blank it with Abrir("") to check the
        ' missing-data list.
        File.WriteAllText(ini, File.ReadAllText(ejemplo).Replace("Distribuciones Centro", distribuidor))
        ' /ini: gives the folder, /ser: the serial that matches S-0001.INI, and /maq: the machine
        ' id the form shows.
        programa = Arrancar(GetType(frmMain).Assembly, "/ini:" & c, "/ser:S-0001", "/maq:MAQ-42")
        Return Esperar(Of frmMain)()
    End Function

    <Fact>
    Public Sub Cargar_RellenaCadaCampo_YComprobarConexion()
        Dim f = Abrir()
        ' The fifteen fields in order: customer data, then program data with an empty key, then
        ' distributor data.
        Assert.Equal({"Bar La Plaza", "Calle Mayor 1", "28001", "Madrid", "Madrid", "B12345678", "910000000", "barlaplaza@empresa.example",
                      "S-0001", "MAQ-42", "La Plaza", "", "Distribuciones Centro", "910000001", "centro@distribuidor.example"},
                     EnUI(f, Function() {f.txtEmpresa, f.txtDireccion, f.txtCodigoPostal, f.txtPoblacion, f.txtProvincia, f.txtNIF, f.txtTelefono,
                                         f.txtCorreoElectronico, f.txtPROGNumeroSerie, f.txtPROGIdmaquina, f.txtPROGNombreComercial,
                                         f.txtPROGClaveSeguridad, f.txtDISNombre, f.txtDISTelefono, f.txtDISCorreoElectronico}.Select(Function(t) t.Text).ToArray()))
        Assert.False(EnUI(f, Function() f.chkDIS.Checked))
        ' Green shows the connection check passed, and the e-mail button is enabled with it.
        Assert.Equal(Drawing.Color.Green, EnUI(f, Function() f.lblConexionInternetColor.BackColor))
        Assert.True(EnUI(f, Function() f.butEnviarEmail.Enabled))
        Cerrar(f, programa)
    End Sub

    <Fact>
    Public Sub SinUnArgumento_Sale()
        Carpeta()
        ' Without /maq: the program exits by itself, and Terminar waits for its thread.
        Terminar(Arrancar(GetType(frmMain).Assembly, "/ini:.", "/ser:S-0001"))
    End Sub

    <Fact>
    Public Sub GrabarYSalir_EscribeCadaCampo()
        Dim f = Abrir()
        ' The edits and the click run in one UI call, so Grabar y Salir saves these values and
        ' closes the program.
        EnUI(f, Sub()
                    f.txtDireccion.Text = "Calle Nueva 2"
                    f.txtPROGClaveSeguridad.Text = "K1"
                    f.chkDIS.Checked = True
                    f.butGrabarSalir.PerformClick()
                End Sub)
        Terminar(programa)
        ' The file is read through the program's own INI class after the program has ended.
        Dim c As New cIniArray
        Assert.Equal("Calle Nueva 2", c.IniGet(ini, "Licencia", "Direccion", Nothing))
        Assert.Equal("Bar La Plaza", c.IniGet(ini, "Licencia", "Empresa", Nothing))
        Assert.Equal("S-0001", c.IniGet(ini, "Programa", "Serie", Nothing))
        Assert.Equal("MAQ-42", c.IniGet(ini, "Programa", "IDmaquina", Nothing))
        Assert.Equal("K1", c.IniGet(ini, "Programa", "Clave", Nothing))
        ' The ticked chkDIS is written as True.
        Assert.Equal("True", c.IniGet(ini, "Distribuidor", "Existe", Nothing))
        Assert.Equal("centro@distribuidor.example", c.IniGet(ini, "Distribuidor", "eMail", Nothing))
    End Sub

    <Fact>
    Public Sub ComprobarDatos_ListaLosQueFaltan_DistribuidorSoloSinChkDIS()
        ' The distributor name is empty and NIF blank, so the phone button lists both missing
        ' fields. Once chkDIS is ticked, the file button lists only NIF. The phone button keeps
        ' its text because the check failed.
        Dim f = Abrir("")
        EnUI(f, Sub() f.txtNIF.Text = " ")
        Pulsar(f.butActivarTelefono)
        Assert.Equal("NIF" & vbCrLf & "Nombre Distribuidor" & vbCrLf, Responder("Faltan los datos:", "OK"))
        EnUI(f, Sub() f.chkDIS.Checked = True)
        Pulsar(f.butEnviarFile)
        Assert.Equal("NIF" & vbCrLf, Responder("Faltan los datos:", "OK"))
        Assert.Equal("Activar por teléfono", EnUI(f, Function() f.butActivarTelefono.Text))
        Cerrar(f, programa)
    End Sub

    <Fact>
    Public Sub EnviarAFichero_CopiaElIni()
        Dim f = Abrir()
        Dim pendrive = Directory.CreateDirectory(Path.Combine(Path.GetDirectoryName(ini), "pendrive")).FullName
        EnUI(f, Sub()
                    f.txtDireccion.Text = "Calle Copiada 3"
                    ' SelectedPath is set beforehand, so accepting the folder dialog picks the
                    ' pendrive folder.
                    f.FolderBrowserDialog1.SelectedPath = pendrive
                End Sub)
        Pulsar(f.butEnviarFile)
        Responder("Browse For Folder", "OK")
        ' The copy carries the address typed in the form, so the INI is saved before it is copied.
        Assert.Equal("Calle Copiada 3", New cIniArray().IniGet(Path.Combine(pendrive, "S-0001.INI"), "Licencia", "Direccion", ""))
        Cerrar(f, programa)
    End Sub

    <Fact>
    Public Sub EnviarPorInternet_LlegaElIniAlBuzon()
        Dim f = Abrir()
        ' Sending mails the INI to the licensing address; once the Clave de Seguridad dialog is
        ' answered, the program ends by itself.
        Pulsar(f.butEnviarEmail)
        Responder("Clave de Seguridad", "OK")
        Terminar(programa)
        ' Decoded as UTF-8, the attachment must equal the INI on disk, so the saved file is what
        ' gets sent.
        Dim m = Assert.Single(servidor.Mensajes("solicitudes@licencias.example"))
        Assert.Equal("SOLICITUD CLAVE V8", m.Subject)
        Dim adjunto = CType(Assert.Single(m.Attachments), MimeKit.MimePart)
        Assert.Equal("S-0001.INI", adjunto.FileName)
        Using s As New MemoryStream()
            adjunto.Content.DecodeTo(s)
            Assert.Equal(File.ReadAllText(ini), Text.Encoding.UTF8.GetString(s.ToArray()))
        End Using
    End Sub

    <Fact>
    Public Sub ActivarPorTelefono_AceptarCambiaElBoton_CancelarNo()
        Dim f = Abrir()
        ' Cancelar leaves the button text as it was; Aceptar replaces it with the phone number.
        Pulsar(f.butActivarTelefono)
        Responder("Activar por teléfono", "Cancelar")
        Assert.Equal("Activar por teléfono", EnUI(f, Function() f.butActivarTelefono.Text))
        Pulsar(f.butActivarTelefono)
        Responder("Activar por teléfono", "Aceptar")
        Assert.Equal("900 123 456", EnUI(f, Function() f.butActivarTelefono.Text))
        Cerrar(f, programa)
    End Sub

    <Fact>
    Public Sub Comprobar_ClaveVaciaYClaveErronea()
        Dim f = Abrir()
        ' An empty key gives a reminder; a wrong key gives the error and clears the field.
        Pulsar(f.butComprobar)
        Assert.Equal("Debe introducir la clave que ha recibido por correo electrónico", Responder("Clave de Seguridad", "OK"))
        EnUI(f, Sub() f.txtPROGClaveSeguridad.Text = "1234-5678")
        Pulsar(f.butComprobar)
        Assert.Equal("¡ ERROR DE CLAVE !", Responder("Informe Clave", "OK"))
        Assert.Equal("", EnUI(f, Function() f.txtPROGClaveSeguridad.Text))
        Cerrar(f, programa)
    End Sub

    <Fact>
    Public Sub Intro_PasaAlCampoSiguiente()
        Dim f = Abrir()
        Assert.True(EnUI(f, Function() f.txtEmpresa.Focused))
        ' A real key from the X display, as the keyboard gives it.
        Process.Start("xdotool", "key Return").WaitForExit()
        Esperar(Of frmMain)(Function(x) EnUI(x, Function() CType(x, frmMain).txtDireccion.Focused))
        Cerrar(f, programa)
    End Sub

    <Fact>
    Public Sub cIniArray_FaltasYEscritura()
        Dim c As New cIniArray
        Dim f = Path.Combine(Carpeta(), "x.ini")
        ' A missing file yields the default.
        Assert.Equal("pred", c.IniGet(f, "A", "k", "pred"))
        File.WriteAllLines(f, {"; comentario", "[A]", "k = uno", "", "[B]", "j=dos"})
        ' Section and key names match regardless of case, and spaces around = are trimmed. A
        ' missing section, or a key that is only in another section, yields the default.
        Assert.Equal("uno", c.IniGet(f, "a", "K", "pred"))
        Assert.Equal("pred", c.IniGet(f, "C", "k", "pred"))
        Assert.Equal("pred", c.IniGet(f, "B", "k", "pred"))
        ' A write replaces an existing key in place with no spaces and adds a new key at the end
        ' of its section, before the blank line. A missing section is appended at the end of the
        ' file, and comments keep their places.
        c.IniWrite(f, "A", "k", "tres")
        c.IniWrite(f, "A", "n", "4")
        c.IniWrite(f, "C", "m", "5")
        Assert.Equal({"; comentario", "[A]", "k=tres", "n=4", "", "[B]", "j=dos", "[C]", "m=5"}, File.ReadAllLines(f))
        ' Writing to a file that does not exist creates it with the section and the key.
        c.IniWrite(Path.Combine(Path.GetDirectoryName(f), "nuevo.ini"), "S", "k", "v")
        Assert.Equal({"[S]", "k=v"}, File.ReadAllLines(Path.Combine(Path.GetDirectoryName(f), "nuevo.ini")))
    End Sub
End Class

Imports pw8BD_size

Public Class BDsizeTests

    ''' <summary>
    ''' Thread of the program under test; Abrir sets it and Cerrar or Terminar ends it before the
    ''' next opening.
    ''' </summary>
    Private programa As Threading.Thread

    ''' <summary>
    ''' Starts the program's assembly with the given switches and returns the frmBD_Tamanyo that
    ''' Esperar yields.
    ''' </summary>
    Private Function Abrir(ByVal ParamArray args As String()) As frmBD_Tamanyo
        programa = Arrancar(GetType(frmBD_Tamanyo).Assembly, args)
        Return Esperar(Of frmBD_Tamanyo)()
    End Function

    <Fact>
    Public Sub BaseConocida_MuestraTamanyo_BarraTopadaA4000()
        ' The instance takes only the login of the program's settings.
        pw8BD_size.My.MySettings.Default("Password") = "clave"
        ' Two databases of 12 and 5000 Mb sit on one instance whose logins file accepts sa with
        ' the password put in the settings. The second opening checks that the bar stops at 4000
        ' while the label still shows 5000.
        File.WriteAllText(Path.Combine(Instancia(Base("PW8_EMP01_A15", 12), Base("GRANDE", 5000)), "logins.txt"), "sa clave")
        Dim f = Abrir("/svr:.\V8DATA", "/db:PW8_EMP01_A15")
        Assert.Equal("12 Mb..", EnUI(f, Function() f.lblUsado.Text))
        Assert.Equal(12, EnUI(f, Function() f.ProgressBar1.Value))
        Cerrar(f, programa)
        ' The switch is written in upper case here, and the test expects /SVR: to be read like
        ' /svr:.
        f = Abrir("/SVR:.\V8DATA", "/db:GRANDE")
        Assert.Equal("5000 Mb..", EnUI(f, Function() f.lblUsado.Text))
        Assert.Equal(4000, EnUI(f, Function() f.ProgressBar1.Value))
        Cerrar(f, programa)
    End Sub

    <Fact>
    Public Sub BaseDesconocida()
        Instancia(Base("PW8_EMP01_A15", 3))
        ' A database name absent from the instance gives the not-found text and leaves the bar at
        ' 0.
        Dim f = Abrir("/svr:.\V8DATA", "/db:OTRA")
        Assert.Equal("DB no encontrada", EnUI(f, Function() f.lblUsado.Text))
        Assert.Equal(0, EnUI(f, Function() f.ProgressBar1.Value))
        Cerrar(f, programa)
    End Sub

    <Fact>
    Public Sub SinServidor_AccesoIncorrecto_YSalirCierra()
        Instancia()
        ' Without /svr: the form shows the access warning and hides the bar. Salir then ends the
        ' program by itself, so Terminar is used rather than Cerrar.
        Dim f = Abrir("/db:PW8_EMP01_A15")
        Assert.Equal("Atención !", EnUI(f, Function() f.lblServer.Text))
        Assert.Equal("ACCESO INCORRECTO", EnUI(f, Function() f.lblDatabase.Text))
        Assert.False(EnUI(f, Function() f.ProgressBar1.Visible))
        EnUI(f, Sub() f.butSalir.PerformClick())
        Terminar(programa)
    End Sub

    <Fact>
    Public Sub ServidorInalcanzable_EscribeElLog()
        Dim c = Instancia()
        Dim f = Abrir("/svr:.\OTRA", "/db:PW8_EMP01_A15")
        Assert.Equal("Error de conexión", EnUI(f, Function() f.lblUsado.Text))
        Cerrar(f, programa)
        ' The log is read from the parent of the instance folder; it must start with "Load " and
        ' name the instance that was asked for.
        Dim log = File.ReadAllText(Path.Combine(Directory.GetParent(c).FullName, "pw8BD_size.log"))
        Assert.StartsWith("Load ", log)
        Assert.Contains("OTRA", log)
    End Sub
End Class

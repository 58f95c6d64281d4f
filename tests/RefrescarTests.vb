''' <summary>
''' Runs V8RefrescarEjercicios.exe as a separate process with /svr:, /emp:, /sec: and /path:
''' switches over instance folders built by Instancia and Base, then checks the Ejer marker files it
''' leaves. From PW8_EMP01_A15 and A16 it writes Ejer15.01 and Ejer16.01, and it writes nothing for
''' another company, another sector or MASTER. With five databases an old Ejer09.01 is removed while
''' Ejer09.02 stays; with two, Ejer09.01 stays. The login test edits the shared .config and restores
''' it in Finally. A missing switch prints the banner and marks nothing; an unreachable instance
''' logs an entry starting "Main " and prints the banner.
''' </summary>
Public Class RefrescarTests

    Private Function Ejecutar(ByVal ParamArray args As String()) As String
        Return Procesos.Ejecutar(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "V8RefrescarEjercicios.exe"), args)
    End Function

    <Fact>
    Public Sub MarcaSoloLasBasesDeLaEmpresaYSector_BorraLasViejasConMasDeCuatro()
        Instancia(Base("PW8_EMP01_A15"), Base("PW8_EMP01_A16"), Base("PW8_EMP02_A15"), Base("PW8_EMP01_B15"), Base("MASTER"))
        Dim m = Directory.CreateDirectory("marcas").FullName
        File.WriteAllText(Path.Combine(m, "Ejer09.01"), "")
        File.WriteAllText(Path.Combine(m, "Ejer09.02"), "")
        Assert.Equal("", Ejecutar("/svr:.\V8DATA", "/emp:01", "/sec:A", "/path:" & m))
        Assert.Equal({"Ejer09.02", "Ejer15.01", "Ejer16.01"}, Directory.GetFiles(m).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x))
    End Sub

    ' The login comes from the program's .config file; an instance that refuses it gets no marker.
    <Fact>
    Public Sub EntraConElLoginDeSuConfiguracion()
        File.WriteAllText(Path.Combine(Instancia(Base("PW8_EMP01_A15")), "logins.txt"), "sa clave")
        Dim cfg = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "V8RefrescarEjercicios.exe.config")
        Dim original = File.ReadAllText(cfg)
        Try
            Ejecutar("/svr:.\V8DATA", "/emp:01", "/sec:A", "/path:.")
            Assert.Contains("Login failed for user 'sa'", File.ReadAllText("V8RefrescarEjercicios.log"))
            File.WriteAllText(cfg, original.Replace("YOUR_PASSWORD", "clave"))
            Ejecutar("/svr:.\V8DATA", "/emp:01", "/sec:A", "/path:.")
            Assert.True(File.Exists("Ejer15.01"))
        Finally
            File.WriteAllText(cfg, original)
        End Try
    End Sub

    <Fact>
    Public Sub CuatroBasesOMenos_ConservaLasMarcasViejas()
        Instancia(Base("PW8_EMP01_A15"), Base("MASTER"))
        Dim m = Directory.CreateDirectory("marcas").FullName
        File.WriteAllText(Path.Combine(m, "Ejer09.01"), "")
        Ejecutar("/svr:.\V8DATA", "/emp:01", "/sec:A", "/path:" & m)
        Assert.Equal({"Ejer09.01", "Ejer15.01"}, Directory.GetFiles(m).Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x))
    End Sub

    <Fact>
    Public Sub FaltaUnArgumento_MuestraLaPresentacion()
        Instancia(Base("PW8_EMP01_A15"))
        Dim salida = Ejecutar("/svr:.\V8DATA", "/emp:01", "/sec:A")
        Assert.StartsWith("V8RefrescarEjercicios" & Environment.NewLine & New String("-"c, 21), salida)
        Assert.Contains("(C) 1989-" & Date.Now.Year, salida)
        Assert.Empty(Directory.GetFiles(".", "Ejer*"))
    End Sub

    <Fact>
    Public Sub Error_EscribeElLogYLaPresentacion()
        Instancia()
        Dim salida = Ejecutar("/svr:.\OTRA", "/emp:01", "/sec:A", "/path:.")
        Assert.StartsWith("V8RefrescarEjercicios", salida)
        Assert.StartsWith("Main ", File.ReadAllText("V8RefrescarEjercicios.log"))
    End Sub
End Class

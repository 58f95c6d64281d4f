Imports Microsoft.Win32

' RegPwInterno run as a process, as its users do; each test leaves nothing installed.
Public Class RegPwInternoTests

    ''' <summary>
    ''' The installer under test, taken from the test output folder next to the tests.
    ''' </summary>
    Private ReadOnly exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RegPwInterno.exe")

    Private Function EnGac() As Boolean
        ' gacutil -l lists the matching global assembly cache entries, and a "Version=" part
        ' appears only when the assembly is installed.
        Return Procesos.Ejecutar("/usr/lib/mono/4.5/gacutil.exe", "-l", "NetPwInterno").Contains("NetPwInterno, Version=")
    End Function

    ' The default value of that key of HKEY_CLASSES_ROOT, Nothing when it is missing.
    Private Function Registrada(ByVal clave As String) As String
        Using k = Registry.ClassesRoot.OpenSubKey(clave)
            ' The null-conditional turns a missing key into Nothing, which the checks after
            ' uninstalling rely on.
            Return CStr(k?.GetValue(""))
        End Using
    End Function

    <Fact>
    Public Sub Instalar_YDesinstalar()
        Try
            ' Empty output means the install printed neither the presentation nor an error.
            Assert.Equal("", Procesos.Ejecutar(exe, "/i"))
            Assert.True(EnGac())
            Assert.Equal("{9db378f4-1805-4644-97c4-3904ae9b8961}", Registrada("NetPwInterno.MiZIP\CLSID"))
            Assert.Equal("NetPwInterno.Comunicaciones", Registrada("CLSID\{fb87f482-0fb5-499f-b6fe-8db05ba4dd35}"))
        Finally
            ' Uninstalling in Finally runs even when an assertion above fails, so the test leaves
            ' nothing installed.
            Assert.Equal("", Procesos.Ejecutar(exe, "/U"))
        End Try
        Assert.False(EnGac())
        Assert.Null(Registrada("NetPwInterno.MiZIP\CLSID"))
        Assert.Null(Registrada("CLSID\{fb87f482-0fb5-499f-b6fe-8db05ba4dd35}"))
    End Sub

    <Fact>
    Public Sub OtroArgumento_MuestraLaPresentacion()
        Dim salida = Procesos.Ejecutar(exe, "/ayuda")
        Assert.StartsWith("RegPwInterno" & Environment.NewLine & "------------" & Environment.NewLine & "Instala NetPwInterno", salida)
        ' The expected year comes from today's date.
        Assert.Contains("(C) 1989-" & Date.Now.Year & " RegPwInterno", salida)
        Assert.False(EnGac())
    End Sub

    <Fact>
    Public Sub SinLaBiblioteca_MuestraCarpetaYError()
        Dim c = Carpeta()
        ' The installer alone in an empty folder has no library beside it.
        File.Copy(exe, Path.Combine(c, "RegPwInterno.exe"))
        Dim salida = Procesos.Ejecutar(Path.Combine(c, "RegPwInterno.exe"))
        ' The output opens with the searched folder, then names the missing DLL.
        Assert.StartsWith(c & "\" & Environment.NewLine, salida)
        Assert.Contains("NetPwInterno.dll", salida)
        Assert.False(EnGac())
    End Sub
End Class

Imports System.Drawing
Imports System.Threading.Tasks

' The library's local jobs, each class created by its ProgId and called late bound, as its
' caller does.
Public Class NetPwInternoTests

    ''' <summary>
    ''' Entry names of a zip, sorted so the checks do not depend on the order stored in the archive.
    ''' </summary>
    Private Function Ficheros(ByVal zip As String) As String()
        Using z = Ionic.Zip.ZipFile.Read(zip)
            Return z.EntryFileNames.OrderBy(Function(x) x).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub MiZIP_ComprimeYDescomprime()
        Dim c = Carpeta()
        Directory.CreateDirectory("datos/sub")
        File.WriteAllText("datos/a.txt", "a")
        File.WriteAllText("datos/sub/b.txt", "b")
        Dim zip = CreateObject("NetPwInterno.MiZIP")
        ' Comprimir takes only the files directly in the folder. Comprimir_Carpeta keeps the
        ' subfolder with a directory entry. Comprimir_Fichero stores one file by its name alone.
        Assert.True(zip.Comprimir(Path.Combine(c, "plano.zip"), Path.Combine(c, "datos")))
        Assert.Equal({"a.txt"}, Ficheros("plano.zip"))
        Assert.True(zip.Comprimir_Carpeta(Path.Combine(c, "arbol.zip"), Path.Combine(c, "datos")))
        Assert.Equal({"a.txt", "sub/", "sub/b.txt"}, Ficheros("arbol.zip"))
        Assert.True(zip.Comprimir_Fichero(Path.Combine(c, "uno.zip"), Path.Combine(c, "datos", "sub", "b.txt")))
        Assert.Equal({"b.txt"}, Ficheros("uno.zip"))
        ' Extraction overwrites an existing file, so "viejo" is replaced by "b".
        File.WriteAllText("datos/b.txt", "viejo")
        Assert.True(zip.Descomprimir(Path.Combine(c, "uno.zip"), Path.Combine(c, "datos")))
        Assert.Equal("b", File.ReadAllText("datos/b.txt"))
    End Sub

    <Fact>
    Public Sub MiZIP_CarpetaQueNoExiste_AvisaYDevuelveFalse()
        Dim c = Carpeta()
        ' The warning box blocks the call, so another task answers it while EnHilo runs the
        ' compression; a missing folder yields False.
        Dim aviso = Task.Run(Sub() Responder("Error en la compresión", "OK"))
        Assert.False(EnHilo(Function() CreateObject("NetPwInterno.MiZIP").Comprimir(Path.Combine(c, "x.zip"), Path.Combine(c, "no"))))
        aviso.Wait()
    End Sub

    <Fact>
    Public Sub Encriptado_CadaAlgoritmo()
        Dim e = CreateObject("NetPwInterno.Encriptado")
        Dim cifrado As String = e.Cifrar("Hola, ñandú")
        Assert.NotEqual("Hola, ñandú", cifrado)
        Assert.Equal("Hola, ñandú", e.Descifrar(cifrado))
        ' Algorithms 2 to 4 each round-trip and give text different from the default's. Text that
        ' is not base64 decrypts to an empty string.
        For algoritmo = 2 To 4
            Assert.Equal("Hola, ñandú", e.Descifrar(e.Cifrar("Hola, ñandú", algoritmo), algoritmo))
            Assert.NotEqual(cifrado, e.Cifrar("Hola, ñandú", algoritmo))
        Next
        Assert.Equal("", e.Descifrar("no es base64"))
    End Sub

    <Fact>
    Public Sub MisPNG_GrabaLaImagenEnTpng()
        Carpeta()
        ' GrabarFichero("tpv") is expected to write t.png in the current folder, in PNG format.
        CreateObject("NetPwInterno.MisPNG").GrabarFichero("tpv")
        Using i = Image.FromFile(Path.GetFullPath("t.png"))
            Assert.Equal(Imaging.ImageFormat.Png.Guid, i.RawFormat.Guid)
        End Using
    End Sub

    <Fact>
    Public Sub Pantalla_DPIYMiniatura()
        Using g = Graphics.FromHwnd(IntPtr.Zero)
            ' The DPI is compared with the screen's own values, in the form XxY.
            Assert.Equal(g.DpiX & "x" & g.DpiY, EnHilo(Function() CreateObject("NetPwInterno.ResolucionPantalla").DPI))
        End Using
        Dim c = Carpeta()
        ' The thumbnail is saved as desktop.JPG at a quarter of the primary screen in each
        ' dimension, with integer division; for example, 1920x1080 gives 480x270.
        EnHilo(Function() CreateObject("NetPwInterno.CapturaPantalla").GrabarMiniatura(c))
        Using i = Image.FromFile(Path.Combine(c, "desktop.JPG"))
            Assert.Equal(Screen.PrimaryScreen.Bounds.Width \ 4, i.Width)
            Assert.Equal(Screen.PrimaryScreen.Bounds.Height \ 4, i.Height)
        End Using
    End Sub

    <Fact>
    Public Sub Internet_ExisteConexion()
        Dim i = CreateObject("NetPwInterno.Internet")
        ' An address that answers counts as a connection; a name under .invalid never resolves, so
        ' it does not.
        Assert.True(i.ExisteConexion("127.0.0.1"))
        Assert.False(i.ExisteConexion("no-existe.invalid"))
    End Sub

    <Fact>
    Public Sub SQLServer2005_SoloLasV8DATADeVersion9()
        ' Of three instance folders with version files, the result is expected to list only this
        ' machine's V8DATA, followed by a |.
        Dim inst = Instancia()
        File.WriteAllText(Path.Combine(inst, "version"), "9.00.5000.00")
        Dim raiz = Directory.GetParent(inst).FullName
        File.WriteAllText(Path.Combine(Directory.CreateDirectory(Path.Combine(raiz, "OTRA")).FullName, "version"), "9.00.1399")
        File.WriteAllText(Path.Combine(Directory.CreateDirectory(Path.Combine(raiz, "v8data_10")).FullName, "version"), "10.0")
        Assert.Equal(Environment.MachineName & "\V8DATA|", CreateObject("NetPwInterno.SQLServer2005").InstanciasInstaladas())
    End Sub
End Class

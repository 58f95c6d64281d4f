Imports Ionic.Zip
Imports RestaurarCopiaSeguridad

Public Class RestaurarTests

    Private Const Nombre As String = "PW8_EMP01_A2024_01"

    ' A backup folder with a ZIP holding the .BAK and an entry that would land outside the folder.
    Private Function Copia(ByVal zip As String) As String
        Dim c = Directory.CreateDirectory(Path.Combine(Carpeta(), "copias")).FullName
        Using z As New ZipFile()
            z.AddEntry(Path.ChangeExtension(zip, ".BAK"), New Byte(99999) {})
            z.AddEntry("../fuera.txt", "x")
            z.Save(Path.Combine(c, zip))
        End Using
        Return c
    End Function

    ' Types the folder in the box, then picks the file in the dialog that "..." opens.
    Private Function Elegir(ByVal carpeta As String, ByVal fichero As String) As frmRestore
        Dim f = Esperar(Of frmRestore)()
        EnUI(f, Sub() f.txtRuta.Text = carpeta)
        Pulsar(f.butFile)
        Dim d = Esperar(Of Form)(Function(x) x.Text = "Open")
        EnUI(d, Sub()
                    Controles(d).OfType(Of ComboBox).First(Function(x) x.DropDownStyle = ComboBoxStyle.DropDown).Text = fichero
                    Controles(d).OfType(Of Button).First(Function(x) x.Text = "Open").PerformClick()
                End Sub)
        Return f
    End Function

    <Fact>
    Public Sub Elegir_ExtraeElBakDentro_YNombraLaBase()
        Instancia()
        Dim c = Copia(Nombre & "_X.ZIP")
        Dim t = Arrancar(GetType(frmRestore).Assembly)
        Dim f = Elegir(c, Nombre & "_X.ZIP")
        Esperar(Of frmRestore)(Function(x) EnUI(x, Function() CType(x, frmRestore).butComenzar.Enabled))
        Assert.True(File.Exists(Path.Combine(c, Nombre & "_X.BAK")))
        Assert.False(File.Exists(Path.Combine(Directory.GetParent(c).FullName, "fuera.txt")))
        Assert.Equal(Nombre & "_X.BAK", EnUI(f, Function() f.lblBakFile.Text))
        Assert.Equal(Nombre, EnUI(f, Function() f.lblDatabase.Text))
        ' Salir deletes the extracted backup.
        EnUI(f, Sub() f.butSalir.PerformClick())
        Terminar(t)
        Assert.False(File.Exists(Path.Combine(c, Nombre & "_X.BAK")))
    End Sub

    <Fact>
    Public Sub Comenzar_RestauraLaBase_Al100()
        Dim inst = Instancia(Base(Nombre, 1))
        ' A lower-case extension: the backup restored is the .BAK inside, and the ZIP is kept.
        Dim c = Copia(Nombre & ".zip")
        Dim t = Arrancar(GetType(frmRestore).Assembly)
        Dim f = Elegir(c, Nombre & ".zip")
        Esperar(Of frmRestore)(Function(x) EnUI(x, Function() CType(x, frmRestore).butComenzar.Enabled))
        Dim porcentaje As String = Nothing
        AddHandler f.FormClosing, Sub() porcentaje = f.lblPercent.Text
        Pulsar(f.butComenzar)
        Terminar(t)
        Assert.Equal("100 %", porcentaje)
        Assert.Equal(100000, New FileInfo(Path.Combine(inst, Nombre & ".mdf")).Length)
        Assert.False(File.Exists(Path.Combine(c, Nombre & ".BAK")))
        Assert.True(File.Exists(Path.Combine(c, Nombre & ".zip")))
    End Sub

    ' An instance that can't be reached: Cancel skips the plain SQL restore, Retry runs it, and
    ' with no SQL Server here it shows its error.
    <Theory>
    <InlineData("Cancel")>
    <InlineData("Retry")>
    Public Sub ErrorDeRestauracion(ByVal boton As String)
        Instancia()
        Dim c = Copia(Nombre & ".ZIP")
        Environment.SetEnvironmentVariable("SQLSERVER_STANDIN_DIR", c)
        Dim t = Arrancar(GetType(frmRestore).Assembly)
        Dim f = Elegir(c, Nombre & ".ZIP")
        Esperar(Of frmRestore)(Function(x) EnUI(x, Function() CType(x, frmRestore).butComenzar.Enabled))
        Pulsar(f.butComenzar)
        Responder("Restore...", boton)
        If boton = "Retry" Then Assert.NotEmpty(Responder("Error en Restauración alternativa", "OK", 60))
        Terminar(t)
        Assert.False(File.Exists(Path.Combine(c, Nombre & ".BAK")))
    End Sub

    <Fact>
    Public Sub NombreSinPW8_AvisaYNoHabilitaComenzar()
        Instancia()
        Dim c = Copia("COPIA_EMP01_A2024_01.ZIP")
        Dim t = Arrancar(GetType(frmRestore).Assembly)
        Dim f = Elegir(c, "COPIA_EMP01_A2024_01.ZIP")
        Responder("Carpeta...", "OK")
        Assert.False(EnUI(f, Function() f.butComenzar.Enabled))
        Cerrar(f, t)
    End Sub
End Class

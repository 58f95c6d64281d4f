Imports NetPwInterno.dalmemex.www

' The network peers of NetPwInterno: the hotel's server, the customer display and the update web
' service, each a stand-in started for the test.
Public Class PuntosRedTests

    <Fact>
    Public Sub Hotel_CargaElTiqueteEnLaHabitacion()
        Dim tiquets = Path.Combine(Carpeta(), "tiquets.txt")
        ' The hotel server on port 5301 knows rooms H101 and H102 and writes each loaded ticket as
        ' a line of the given file.
        Dim servidor = Lanzar("Servidores.exe", "hotel", "5301", tiquets, "H101", "H102")
        Try
            Dim hotel = CreateObject("NetPwInterno.Hotel_InsertG3")
            hotel.ConexionIP = "127.0.0.1"
            hotel.ConexionPORT = 5301
            ' The prefix H goes before the room number, so 101 becomes H101.
            hotel.PrevioHABITACION = "H"
            Assert.Equal("CARGADO EN HABITACION H101", hotel.Consulta_Habitacion("1", "25", "12", "Ana", "10:30", "15/12/2026", "101", "12,50"))
            ' An unknown room and an empty room number each return a message and write no ticket,
            ' so the file holds only the first.
            Assert.Equal("NO EXISTE LA HABITACION H999", hotel.Consulta_Habitacion("1", "26", "12", "Ana", "10:31", "15/12/2026", "999", "3,00"))
            Assert.Equal("FALTA NÚMERO DE HABITACIÓN", hotel.Consulta_Habitacion("1", "27", "12", "Ana", "10:32", "15/12/2026", "", "3,00"))
            Assert.Equal({"TIQUET 1|25|12|1|Ana|10:30|15/12/2026|H101|12,50"}, File.ReadAllLines(tiquets))
        Finally
            Parar(servidor)
        End Try
    End Sub

    <Fact>
    Public Sub Visor_MuestraElTexto()
        Dim visor = Lanzar("Servidores.exe", "visor", "5302")
        Try
            Dim cam = CreateObject("NetPwInterno.CamYcaro")
            ' An empty return means the text was sent, and the display echoes it on its standard
            ' output. Port 1 returns the SocketException text instead of throwing.
            Assert.Equal("", cam.EnvioInformacion("127.0.0.1", 5302, "Mesa 12: 12,50"))
            Assert.Equal("Mesa 12: 12,50", visor.StandardOutput.ReadLine())
            Assert.Contains("SocketException", cam.EnvioInformacion("127.0.0.1", 1, "nada"))
        Finally
            Parar(visor)
        End Try
    End Sub

    <Fact>
    Public Sub ServicioWeb_CadaOperacion()
        Dim ws = Lanzar("Servidores.exe", "ws", "5303")
        Try
            Dim proxy As New pw_ws()
            ' The proxy's built-in address is replaced with the local service's address.
            Assert.Equal("http://ws.empresa.example/ws/pw_ws.asmx", proxy.Url)
            proxy.Url = "http://127.0.0.1:5303/ws/pw_ws.asmx"
            Assert.Equal("110", proxy.Revision("8.2"))
            Assert.Equal("8.2.110 2026-05-20", proxy.VersionCompletaMasFecha("8.2"))
            Dim lista = proxy.ListaRevisiones("8.2", "HOSTELERIA", "101")
            Assert.Equal({"102", "110"}, lista.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("Revision").ToString()))
            ' RevisionAsync reports through RevisionCompleted on another thread, so the test waits
            ' on the event for up to ten seconds.
            Dim hecho As New Threading.ManualResetEventSlim()
            Dim resultado As String = Nothing
            AddHandler proxy.RevisionCompleted, Sub(s, e)
                                                    resultado = e.Result
                                                    hecho.Set()
                                                End Sub
            proxy.RevisionAsync("8.4")
            Assert.True(hecho.Wait(10000))
            Assert.Equal("5", resultado)
        Finally
            Parar(ws)
        End Try
    End Sub
End Class

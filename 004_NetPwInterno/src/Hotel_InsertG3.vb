Imports System.Net.Sockets
Imports System.Text

<ComClass(Hotel_InsertG3.ClassId, Hotel_InsertG3.InterfaceId, Hotel_InsertG3.EventsId)> _
Public Class Hotel_InsertG3

#Region "GUID de COM"
    Public Const ClassId As String = "39395357-cf17-477f-807c-929991ae5c2b"
    Public Const InterfaceId As String = "009b3085-7303-4e0a-baac-2f3be2e96cd3"
    Public Const EventsId As String = "2f76a68f-22d3-40d0-aa2d-1f31995d0121"
#End Region

    Private newConexionIP As String
    Private newConexionPORT As Integer
    Private newPrevioHABITACION As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds the 10-digit reply to the server challenge: random digits, with one set to the sum of
    ''' the first two challenge digits mod 10, at a 1-based position equal to the third digit plus
    ''' 1. For example, with a challenge starting "375", 3+7 gives 0 at position 6; non-digit
    ''' characters make Int throw to the caller.
    ''' </summary>
    Private Function GHotelContraclau(ByVal clau As String) As String
        Dim n1 As Integer, n2 As Integer, posOculta As Integer, I As Integer
        Dim lb_ContraClau As String = ""

        Dim rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
        Dim digito(0) As Byte
        For I = 1 To 10
            rng.GetBytes(digito)
            ' Each byte is reduced mod 10 into one decimal digit.
            lb_ContraClau = lb_ContraClau & (digito(0) Mod 10).ToString()
        Next

        n1 = Int(Mid(clau, 1, 1))
        n2 = Int(Mid(clau, 2, 1))
        posOculta = Int(Mid(clau, 3, 1)) + 1

        Mid(lb_ContraClau, posOculta, 1) = ((n1 + n2) Mod 10).ToString()

        Return lb_ContraClau
    End Function

    ''' <summary>
    ''' Makes a single Read of at most the smaller of ReceiveBufferSize and 10025 bytes, then drops
    ''' the last two bytes as the line end, so a reply split over several reads is only partly
    ''' returned, and fewer than two bytes read makes GetString throw.
    ''' </summary>
    Private Function LeerSocket(ByVal tcpClient) As String
        Dim lb_Resultado As String
        Dim leidos As Integer, longitud As Integer

        Dim ns As NetworkStream = tcpClient.GetStream()
        Dim buff(10024) As Byte  'Poner precaución si el buffer es muy pequeño se genera una excepción y conviene que el buffer raras veces una confirmación
        longitud = tcpClient.ReceiveBufferSize
        leidos = ns.Read(buff, 0, Math.Min(longitud, buff.Length))

        ' obtenemos el texto
        lb_Resultado = Encoding.Default.GetString(buff, 0, leidos - 2)

        LeerSocket = lb_Resultado
    End Function

    ''' <summary>
    ''' Sends the text and then CRLF, both in Encoding.Default, which is how LeerSocket expects each
    ''' line to end.
    ''' </summary>
    Private Sub EscribirSocket(ByVal dades, ByVal tcpClient)
        Dim buff() As Byte

        Dim ns As NetworkStream = tcpClient.GetStream
        buff = Encoding.Default.GetBytes(dades)
        ns.Write(buff, 0, buff.Length)
        buff = Encoding.Default.GetBytes(vbCrLf)
        ns.Write(buff, 0, buff.Length)
    End Sub

    ''' <summary>
    ''' Runs the exchange in order: read the greeting, take the 10 characters after its first comma
    ''' as the challenge, answer "CONNECTA" plus the reply, and on "OK" send the TIQUET line and
    ''' return the server's answer. Socket errors are not caught and reach the caller.
    ''' </summary>
    Public Function Consulta_Habitacion(ByVal NumCaja As String, ByVal NumTicket As String, ByVal NumMesa As String, ByVal Empleado As String, ByVal tHora As String, ByVal tFecha As String, ByVal Habitacion As String, ByVal tTotal As String) As String
        Dim lb_Resultado As String = ""
        Dim lb_result As String = ""
        Dim conexion As TcpClient, li_Posic As Integer, lb_Password As String, lb_KeepClauOculta As String

        If Habitacion = "" Then
            Return "FALTA NÚMERO DE HABITACIÓN"
        End If

        conexion = New TcpClient()
        conexion.Connect(Me.ConexionIP, Me.ConexionPORT)
        lb_Resultado = LeerSocket(conexion)

        'identificando el servidor:
        li_Posic = InStr(lb_Resultado, ",")
        ' When the greeting has no comma, InStr gives 0, so the first 10 characters are used.
        lb_Password = Mid(lb_Resultado, li_Posic + 1, 10)
        lb_KeepClauOculta = GHotelContraclau(lb_Password)

        'conectando con el servidor:
        EscribirSocket("CONNECTA " & lb_KeepClauOculta, conexion)
        lb_Resultado = LeerSocket(conexion)

        If lb_Resultado = "OK" Then
            'enviando los datos del ticket:
            lb_result = "TIQUET " & NumCaja & "|" & NumTicket & "|" & NumMesa & "|" & Left(NumMesa, 1) & "|" & Empleado & "|" & tHora & "|" & tFecha & "|" & Me.PrevioHABITACION & Habitacion & "|" & tTotal
            EscribirSocket(lb_result, conexion)
            'Leemos el resultatdo de la conxión:
            lb_Resultado = LeerSocket(conexion)
        Else
            lb_Resultado = "Error de Conexión"
        End If

        ' Closes the connection after both the success and the rejected branch.
        conexion.Close()

        Return lb_Resultado
    End Function

    Public Property ConexionIP() As String
        Get
            Return newConexionIP
        End Get
        Set(ByVal value As String)
            newConexionIP = value
        End Set
    End Property

    Public Property ConexionPORT() As Integer
        Get
            Return newConexionPORT
        End Get
        Set(ByVal value As Integer)
            newConexionPORT = value
        End Set
    End Property

    Public Property PrevioHABITACION() As String
        Get
            Return newPrevioHABITACION
        End Get
        Set(value As String)
            newPrevioHABITACION = value
        End Set
    End Property

End Class

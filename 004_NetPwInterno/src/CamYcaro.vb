Option Strict On
Option Explicit On

Imports System
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Clase para enviar informacion a los visores
''' </summary>
<ComClass(CamYcaro.ClassId, CamYcaro.InterfaceId, CamYcaro.EventsId)> _
Public Class CamYcaro

    ''' <summary>
    ''' COM identifiers passed to the ComClass attribute; COM clients find the class, its interface
    ''' and its events by these GUIDs, so changing any of them changes the identity that registered
    ''' clients bind to.
    ''' </summary>
    Public Const ClassId As String = "89b65c17-955e-4c1c-b831-cbbf65555fa0"
    Public Const InterfaceId As String = "26f780cf-cc7f-4d7e-97ba-7f829870a634"
    Public Const EventsId As String = "0e301852-994c-4fc1-893b-432a8e22a458"

    ''' <summary>
    ''' COM activation needs a public constructor with no parameters; the instance keeps no state,
    ''' so one object can serve any number of calls to EnvioInformacion.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Opens an IPv4 TCP connection to the given host and port, writes the encrypted text once and
    ''' closes the connection. It returns an empty string on success and the full exception text on
    ''' any failure, such as an unreachable host or a refused port, so callers must test the
    ''' returned string rather than catch exceptions.
    ''' </summary>
    Public Function EnvioInformacion(vstrIPcam As String, vintPORTcam As Integer, vstrTextVisor As String) As String
        Try

            Dim tcp As TcpClient
            tcp = New TcpClient(Sockets.AddressFamily.InterNetwork)
            tcp.Connect(vstrIPcam, vintPORTcam)

            Dim nstream As NetworkStream = tcp.GetStream()
            Dim str As New StreamWriter(nstream)
            Dim vstrTextVisorEncriptado As String

            ' The marker is added in front of the text before encryption and again, unencrypted,
            ' after the Base64 result, so the receiver sees a readable terminator after the
            ' payload.
            vstrTextVisorEncriptado = EncryptString128Bit("PELNEDEX" + vstrTextVisor, "<ENCRYPTION_KEY_32>")
            str.Write(vstrTextVisorEncriptado & "PELNEDEX")
            ' The writer buffers its output, so it must be flushed before the stream and socket
            ' are closed or the data may never be sent.
            str.Flush()
            nstream.Flush()

            str.Close()
            nstream.Close()
            tcp.Close()

            Return ""

        Catch ex As Exception
            Return ex.ToString

        End Try

    End Function

    ''' <summary>
    ''' Encrypts with RijndaelManaged at its default settings (128-bit block, CBC, PKCS7 padding),
    ''' using the 32-byte key built below and the fixed 16-byte IV, and returns the ciphertext as
    ''' Base64. The receiver must use the same key rule and IV to decrypt.
    ''' </summary>
    Private Function EncryptString128Bit(ByVal vstrTextToBeEncrypted As String, _
                                     ByVal vstrEncryptionKey As String) As String

        Dim bytValue() As Byte
        Dim bytKey() As Byte
        Dim bytEncoded() As Byte
        Dim bytIV() As Byte = {97, 97, 97, 97, 97, 97, 97, 97, 97, 97, 97, 97, 97, 97, 97, 97}
        Dim intLength As Integer
        Dim intRemaining As Integer
        Dim objCryptoStream As CryptoStream
        Dim objMemoryStream As MemoryStream
        Dim objRijndaelManaged As RijndaelManaged

        ' ** Pad key to make sure it is 32 bytes long.
        objMemoryStream = New MemoryStream()
        ' Null characters are removed before the text is encoded to UTF-8, so they are never part
        ' of the encrypted bytes.
        vstrTextToBeEncrypted = StripNullCharacters(vstrTextToBeEncrypted)

        bytValue = UTF8Encoding.UTF8.GetBytes(vstrTextToBeEncrypted.ToCharArray())
        ' Normalises the key to exactly 32 characters: a longer key is cut to its first 32, and a
        ' shorter one is padded with "X", so a 20-character key gets 12 X's appended.
        intLength = Len(vstrEncryptionKey)


        If intLength >= 32 Then
            vstrEncryptionKey = Left(vstrEncryptionKey, 32)
        Else
            intLength = Len(vstrEncryptionKey)
            intRemaining = 32 - intLength
            vstrEncryptionKey = vstrEncryptionKey & StrDup(intRemaining, "X")
        End If

        ' ASCII encoding yields one byte per character, so the key is always 32 bytes, which
        ' Rijndael uses as a 256-bit key.
        bytKey = System.Text.Encoding.ASCII.GetBytes(vstrEncryptionKey.ToCharArray())

        ' ** Create objects.
        objRijndaelManaged = New RijndaelManaged()

        ' ** Open encryption stream.
        Try
            objCryptoStream = New CryptoStream(objMemoryStream, _
                                               objRijndaelManaged.CreateEncryptor(bytKey, bytIV), _
                                               CryptoStreamMode.Write)

            objCryptoStream.Write(bytValue, 0, bytValue.Length)
            ' FlushFinalBlock writes the last padded block and must run before ToArray; a 20-byte
            ' input, for example, becomes 32 bytes of ciphertext and 44 Base64 characters.
            objCryptoStream.FlushFinalBlock()
            bytEncoded = objMemoryStream.ToArray()
            objMemoryStream.Close()
            objCryptoStream.Close()

        Catch

        End Try

        ' ** Return encrypted string.
        Return Convert.ToBase64String(bytEncoded)

    End Function


    ''' <summary>
    ''' Removes every null character by searching from the last hit position with 1-based InStr.
    ''' After a removal the next character shifts into that position, so the search restarts there:
    ''' for "A", null, null, "B" both nulls are found at position 2 in turn, giving "AB".
    ''' </summary>
    Private Function StripNullCharacters(ByVal vstrStringWithNulls As String) As String

        ' ** This function strips all null characters from a string.

        Dim intPosition As Integer
        Dim strStringWithoutNulls As String

        intPosition = 1
        strStringWithoutNulls = vstrStringWithNulls

        Do While intPosition > 0
            intPosition = InStr(intPosition, strStringWithoutNulls, vbNullChar)

            If intPosition > 0 Then
                strStringWithoutNulls = Left$(strStringWithoutNulls, intPosition - 1) & _
                                        Right$(strStringWithoutNulls, _
                                               Len(strStringWithoutNulls) - intPosition)
            End If

            ' Stops once the position lies past the shortened string, as happens when the removed
            ' null was the last character.
            If intPosition > strStringWithoutNulls.Length Then
                Exit Do
            End If
        Loop

        Return strStringWithoutNulls

    End Function

End Class

Imports System.IO
Imports System.Text
Imports System.Security.Cryptography  ' Para los métodos de encriptación

''' <summary>
''' Exposed to COM under the fixed GUIDs below, so clients pass the enum as an Integer.
''' </summary>
<ComClass(Encriptado.ClassId, Encriptado.InterfaceId, Encriptado.EventsId)> _
Public Class Encriptado

#Region "GUID de COM"
    Public Const ClassId As String = "c97056dd-9cb5-4e62-9442-a73fd5e08174"
    Public Const InterfaceId As String = "a7540c0b-9bad-425e-a9bc-36f7bcba60d0"
    Public Const EventsId As String = "3198ed79-cf58-4d54-af0d-3269723550cd"
#End Region

    ''' <summary>
    ''' Values start at 1; COM callers pass these integers, so renumbering changes what their stored
    ''' choices mean.
    ''' </summary>
    Public Enum pwAlgoritmoEncriptado As Integer
        pwCD_DES = 1
        pwCD_TripleDES
        pwCD_RC2
        pwCD_Rijndael
    End Enum

    'Constantes de la clase
    Const pwKey As String = "passV8.2"                  ' Clave de codificación
    ''' <summary>
    ''' Key and vector are fixed, so a given text and algorithm always encrypt to the same Base64
    ''' string, and strings already stored can only be read back while these constants stay
    ''' unchanged.
    ''' </summary>
    Const pwVectorI As String = "passV8.2"              ' Vector de inicialización

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Encodes the text as UTF-8, encrypts it and returns Base64; it returns "" on any failure.
    ''' </summary>
    Public Function Cifrar(ByVal cadena As String, Optional ByVal Algoritmo As pwAlgoritmoEncriptado = pwAlgoritmoEncriptado.pwCD_DES) As String
        Return Encriptar(1, Algoritmo, cadena, pwKey, pwVectorI)
    End Function


    ''' <summary>
    ''' Expects Base64 made by Cifrar with the same algorithm; bad Base64, the wrong algorithm or a
    ''' padding error all give "", the same result as decrypting an empty text, so "" cannot tell
    ''' failure from empty input.
    ''' </summary>
    Public Function Descifrar(ByVal cadena As String, Optional ByVal Algoritmo As pwAlgoritmoEncriptado = pwAlgoritmoEncriptado.pwCD_DES) As String
        Return Encriptar(2, Algoritmo, cadena, pwKey, pwVectorI)
    End Function

    ''' <summary>
    ''' modo 1 encrypts and modo 2 decrypts; any other modo or algorithm leaves chain or enc unset,
    ''' so the next use throws and "" is returned.
    ''' </summary>
    Private Function Encriptar(ByVal modo As Byte, ByVal Algoritmo As pwAlgoritmoEncriptado, ByVal cadena As String, ByVal key As String, ByVal VecI As String) As String
        Dim cs As CryptoStream
        Dim chain As Byte()
        Dim data As Byte()
        Dim mstrm As MemoryStream
        Dim enc As ICryptoTransform
        ' Abre el flujo y lo convierte a string:
        Try
            If modo = 1 Then                ' encriptando cadena
                chain = System.Text.Encoding.UTF8.GetBytes(cadena)
            ElseIf modo = 2 Then
                chain = Convert.FromBase64String(cadena)
            End If
            ' The key's 8 ASCII bytes suit DES and RC2 as they are, and the 8-byte vector matches
            ' the 8-byte block of DES, TripleDES and RC2.
            data = System.Text.ASCIIEncoding.ASCII.GetBytes(key)            'data es la clave de encriptación, des necesita que sea de 8 bytes
            mstrm = New MemoryStream                                        ' Buffer para conversión de tipos
            ' Búsqueda del algoritmo idoneo
            Select Case Algoritmo
                Case pwAlgoritmoEncriptado.pwCD_DES
                    Dim des As New DESCryptoServiceProvider()               ' Nuevo objeto
                    des.Mode = CipherMode.CBC                               ' Modo
                    If modo = 1 Then
                        enc = des.CreateEncryptor(data, System.Text.ASCIIEncoding.ASCII.GetBytes(VecI))         ' Vector
                    ElseIf modo = 2 Then
                        enc = des.CreateDecryptor(data, System.Text.ASCIIEncoding.ASCII.GetBytes(VecI))         ' Vector
                    End If
                Case pwAlgoritmoEncriptado.pwCD_TripleDES
                    Dim tdes As New TripleDESCryptoServiceProvider()        ' Nuevo objeto
                    tdes.Mode = CipherMode.CBC                              ' Modo
                    ' The 8-character key is padded with eight "X" to the 16 bytes used for
                    ' two-key TripleDES.
                    data = System.Text.ASCIIEncoding.ASCII.GetBytes(key.PadRight(16, "X"c))   ' TripleDES necesita 16 bytes
                    If modo = 1 Then
                        enc = tdes.CreateEncryptor(data, System.Text.ASCIIEncoding.ASCII.GetBytes(VecI))
                    ElseIf modo = 2 Then
                        enc = tdes.CreateDecryptor(data, System.Text.ASCIIEncoding.ASCII.GetBytes(VecI))
                    End If
                Case pwAlgoritmoEncriptado.pwCD_RC2
                    Dim rc2 As New RC2CryptoServiceProvider()               ' Nuevo objeto
                    rc2.Mode = CipherMode.CBC                               ' Modo
                    If modo = 1 Then
                        enc = rc2.CreateEncryptor(data, System.Text.ASCIIEncoding.ASCII.GetBytes(VecI))
                    ElseIf modo = 2 Then
                        enc = rc2.CreateDecryptor(data, System.Text.ASCIIEncoding.ASCII.GetBytes(VecI))
                    End If
                Case pwAlgoritmoEncriptado.pwCD_Rijndael
                    Dim rij As New RijndaelManaged()                        ' Nuevo objeto
                    rij.Mode = CipherMode.CBC                               ' Modo
                    ' The key is padded to 32 bytes for a 256-bit key and the vector to 16 bytes,
                    ' matching Rijndael's default 128-bit block.
                    data = System.Text.ASCIIEncoding.ASCII.GetBytes(key.PadRight(32, "X"c))   ' Rijndael necesita 32 bytes de clave y 16 de vector
                    If modo = 1 Then
                        enc = rij.CreateEncryptor(data, System.Text.ASCIIEncoding.ASCII.GetBytes(VecI.PadRight(16, "X"c)))
                    ElseIf modo = 2 Then
                        enc = rij.CreateDecryptor(data, System.Text.ASCIIEncoding.ASCII.GetBytes(VecI.PadRight(16, "X"c)))
                    End If
            End Select
            'Conversión del tipo cadena y cifrado de los datos
            cs = New CryptoStream(mstrm, enc, CryptoStreamMode.Write)               ' Se crea la secuencia
            cs.Write(chain, 0, chain.Length)                                        ' Se escribe
            ' With the default PKCS7 padding this adds the final padded block when encrypting and
            ' checks and strips it when decrypting, which is where a wrong key or corrupted data
            ' throws.
            cs.FlushFinalBlock()                                                    ' Se vacía el flujo
            ' Closing the CryptoStream also closes mstrm, but MemoryStream.ToArray still works on
            ' a closed stream.
            cs.Close()                                                              ' Se cierra el flujo
            If modo = 1 Then
                cadena = Convert.ToBase64String(mstrm.ToArray())
            ElseIf modo = 2 Then
                ' ASCIIEncoding.UTF8 is Encoding.UTF8, matching the UTF-8 used by Cifrar, so
                ' non-ASCII text comes back intact.
                cadena = System.Text.ASCIIEncoding.UTF8.GetString(mstrm.ToArray())
            End If
            Encriptar = cadena
        Catch ex As Exception
            Encriptar = ""
        End Try
    End Function

End Class

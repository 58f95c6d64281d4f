' Stand-in for OpenPop.NET, which NuGet does not serve: only the members that NetPwInterno's
' Comunicaciones calls, handing the work on to MailKit and MimeKit. Message numbers are 1-based,
' as in OpenPop; deletions take effect when Disconnect closes the session.

Namespace OpenPop.Pop3

    Public Class Pop3Client
        Private ReadOnly cliente As New MailKit.Net.Pop3.Pop3Client()

        Public ReadOnly Property Connected As Boolean
            Get
                Return cliente.IsConnected
            End Get
        End Property

        Public Sub Connect(ByVal hostname As String, ByVal port As Integer, ByVal useSsl As Boolean)
            cliente.Connect(hostname, port, useSsl)
        End Sub

        Public Sub Authenticate(ByVal username As String, ByVal password As String)
            cliente.Authenticate(username, password)
        End Sub

        Public Function GetMessageCount() As Integer
            Return cliente.GetMessageCount()
        End Function

        Public Function GetMessageHeaders(ByVal messageNumber As Integer) As Mime.Header.MessageHeader
            Return New Mime.Header.MessageHeader(cliente.GetMessageHeaders(messageNumber - 1))
        End Function

        Public Function GetMessage(ByVal messageNumber As Integer) As Mime.Message
            Return New Mime.Message(cliente.GetMessage(messageNumber - 1))
        End Function

        Public Sub DeleteMessage(ByVal messageNumber As Integer)
            cliente.DeleteMessage(messageNumber - 1)
        End Sub

        Public Sub Disconnect()
            cliente.Disconnect(True)
        End Sub
    End Class

End Namespace

Namespace OpenPop.Mime.Header

    Public Class MessageHeader
        ' The headers that are none of the well-known ones, such as X- headers.
        Public ReadOnly Property UnknownHeaders As New System.Collections.Specialized.NameValueCollection()

        Friend Sub New(ByVal cabeceras As MimeKit.HeaderList)
            For Each h As MimeKit.Header In cabeceras
                If h.Id = MimeKit.HeaderId.Unknown Then UnknownHeaders.Add(h.Field, h.Value)
            Next
        End Sub
    End Class

End Namespace

Namespace OpenPop.Mime

    Public Class Message
        Private ReadOnly mensaje As MimeKit.MimeMessage

        Friend Sub New(ByVal m As MimeKit.MimeMessage)
            mensaje = m
        End Sub

        Public Function FindAllAttachments() As List(Of MessagePart)
            Return mensaje.Attachments.OfType(Of MimeKit.MimePart)().Select(Function(p) New MessagePart(p)).ToList()
        End Function
    End Class

    Public Class MessagePart
        Private ReadOnly parte As MimeKit.MimePart

        Friend Sub New(ByVal p As MimeKit.MimePart)
            parte = p
        End Sub

        Public ReadOnly Property FileName As String
            Get
                Return parte.FileName
            End Get
        End Property

        ' Writes the decoded content, replacing the file.
        Public Sub SaveToFile(ByVal file As System.IO.FileInfo)
            Using s As System.IO.FileStream = file.Create()
                parte.Content.DecodeTo(s)
            End Using
        End Sub
    End Class

End Namespace

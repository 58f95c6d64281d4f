' Checks whether a host answers by sending one ICMP echo request with Ping and returns the outcome
' as a Boolean for COM callers.
Imports System.Net.NetworkInformation

<Microsoft.VisualBasic.ComClass("b67d8589-fe15-4aed-bd97-d5d5c7fa9851", "a3669ba5-131e-4c9a-9d4e-bd685a20839e", "a7125559-23b7-4ec6-b28f-55f1ecb02f50")> _
Public Class Internet

    Public Const ClassId As String = "b67d8589-fe15-4aed-bd97-d5d5c7fa9851"
    Public Const InterfaceId As String = "a3669ba5-131e-4c9a-9d4e-bd685a20839e"
    Public Const EventsId As String = "a7125559-23b7-4ec6-b28f-55f1ecb02f50"

    Public Function ExisteConexion(ByVal NumIP_o_URL As String) As Boolean
        Try
            Using pingSender As New Ping()
                Dim reply As PingReply
                reply = pingSender.Send(NumIP_o_URL)
                ' Any status other than Success, such as a timeout, counts as no connection.
                If reply.Status = IPStatus.Success Then
                    Return True
                Else
                    Return False
                End If
            End Using
        Catch ex As Exception
            ' Exceptions such as an unresolvable host name also yield False, so the caller cannot
            ' tell bad input from an unreachable host.
            Return False
        End Try
    End Function

End Class

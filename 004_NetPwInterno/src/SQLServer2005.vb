Imports System.Data.Sql
Imports System.Data
Imports System.Data.SqlClient

<Microsoft.VisualBasic.ComClass("53cf57a6-206c-4aef-ae3e-8c31c897e4ac", "6ff64c3e-2be3-4565-92f5-4ea88df74a39", "e442c2ee-3335-434e-997e-321117c2f6ef")> _
Public Class SQLServer2005

    Public Const ClassId As String = "53cf57a6-206c-4aef-ae3e-8c31c897e4ac"
    Public Const InterfaceId As String = "6ff64c3e-2be3-4565-92f5-4ea88df74a39"
    Public Const EventsId As String = "e442c2ee-3335-434e-997e-321117c2f6ef"

    '''<summary>
    '''Recupera la lista de instancias instaladas de SQL Server
    '''</summary>
    '''<returns>Un string con el nombre de las instalaciones: servidor\instancia|servidor\instancia|... </returns>
    Public Function InstanciasInstaladas() As String
        'Recuperamos todas las instancias del objeto SQL
        Dim instancesEnumerator As SqlDataSourceEnumerator = SqlDataSourceEnumerator.Instance
        ' The enumeration searches the network, not just this machine, and can take several
        ' seconds.
        Dim instancesTable As DataTable = instancesEnumerator.GetDataSources()

        'Con esta variable determinamos si existe o no la instancia
        Dim instancia As String = ""

        Dim row As DataRow
        For Each row In instancesTable.Rows
            'Si no disponemos de la versión 9 ni el nombre de la instancia V8DATA nos importa un pepino el servidor
            If Left(row("Version").ToString(), 1) = "9" Then
                ' The name match ignores case; a default instance has no InstanceName and never
                ' matches.
                If row("InstanceName").ToString().ToUpper() = "V8DATA" Then
                    ' Each match ends with "|", so the result carries a trailing separator and is
                    ' empty when nothing matches.
                    instancia &= row("ServerName").ToString() & "\" & row("InstanceName").ToString() & "|"
                End If
            End If
        Next

        Return instancia
    End Function

End Class

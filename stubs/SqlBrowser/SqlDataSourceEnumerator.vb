' Stand-in for the SQL Server Browser that SqlDataSourceEnumerator asks (Mono throws
' NotImplementedException for it), compiled into NetPwInterno in place of the framework's class.
' It lists the instances of the SQL Server stand-in: each subfolder of the folder named by
' SQLSERVER_STANDIN_DIR is an instance of this machine, and a file named version in it holds
' the instance's version.

Namespace Global.System.Data.Sql

    Friend NotInheritable Class SqlDataSourceEnumerator

        Public Shared ReadOnly Property Instance As New SqlDataSourceEnumerator()

        Private Sub New()
        End Sub

        Public Function GetDataSources() As DataTable
            Dim tabla As New DataTable("SqlDataSources")
            For Each columna As String In {"ServerName", "InstanceName", "IsClustered", "Version"}
                tabla.Columns.Add(columna, GetType(String))
            Next
            Dim raiz As String = Environment.GetEnvironmentVariable("SQLSERVER_STANDIN_DIR")
            If String.IsNullOrEmpty(raiz) OrElse Not IO.Directory.Exists(raiz) Then Return tabla
            For Each carpeta As String In IO.Directory.GetDirectories(raiz)
                Dim version As String = IO.Path.Combine(carpeta, "version")
                tabla.Rows.Add(Environment.MachineName, IO.Path.GetFileName(carpeta), "No",
                               If(IO.File.Exists(version), IO.File.ReadAllText(version).Trim(), ""))
            Next
            Return tabla
        End Function
    End Class

End Namespace

' Stand-in for SQL Server's management objects (SMO): only the members that 001, 002 and 006 call.
' There is no SQL Server here. The server is this machine: the folder named by the environment
' variable SQLSERVER_STANDIN_DIR holds one subfolder for each instance (named after the part of
' ServerInstance after its last backslash), and each database is one file <name>.mdf in it.

Namespace Microsoft.SqlServer.Management.Common

    Public Class ServerConnection
        Public Property LoginSecure As Boolean = True
        Public Property Login As String = ""
        Public Property Password As String = ""
        Public Property ServerInstance As String = ""
    End Class

    Public Class ConnectionFailureException
        Inherits Exception
        Public Sub New(ByVal mensaje As String)
            MyBase.New(mensaje)
        End Sub
    End Class

End Namespace

Namespace Microsoft.SqlServer.Management.Smo

    Public Class Server
        Private ReadOnly instancia As String
        Private ReadOnly conexion As Common.ServerConnection

        Public Sub New(ByVal conexion As Common.ServerConnection)
            Me.New(conexion.ServerInstance)
            Me.conexion = conexion
        End Sub

        Public Sub New(ByVal nombre As String)
            instancia = nombre
        End Sub

        ' The folder of the instance; a missing one fails as an unreachable server does.
        Friend ReadOnly Property Carpeta As String
            Get
                Dim raiz As String = Environment.GetEnvironmentVariable("SQLSERVER_STANDIN_DIR")
                Dim nombre As String = instancia.Substring(instancia.LastIndexOf("\"c) + 1)
                Dim ruta As String = If(String.IsNullOrEmpty(raiz), "", System.IO.Path.Combine(raiz, nombre))
                If ruta = "" OrElse Not System.IO.Directory.Exists(ruta) Then
                    Throw New Common.ConnectionFailureException("Failed to connect to server " & instancia & ".")
                End If
                ' Where the instance holds a file logins.txt, a SQL Server login must be one of its
                ' lines "<login> <password>".
                Dim logins As String = System.IO.Path.Combine(ruta, "logins.txt")
                ' Without logins.txt, any SQL Server login and password are accepted, which a real
                ' server would refuse unless that login exists with that password.
                If conexion IsNot Nothing AndAlso Not conexion.LoginSecure AndAlso System.IO.File.Exists(logins) AndAlso
                   Not System.IO.File.ReadAllLines(logins).Contains(conexion.Login & " " & conexion.Password) Then
                    Throw New Common.ConnectionFailureException("Login failed for user '" & conexion.Login & "'.")
                End If
                Return ruta
            End Get
        End Property

        Public ReadOnly Property Databases As DatabaseCollection
            Get
                Return New DatabaseCollection(Carpeta)
            End Get
        End Property
    End Class

    Public Class DatabaseCollection
        Implements IEnumerable

        Private ReadOnly ficheros As String()

        Friend Sub New(ByVal carpeta As String)
            ficheros = System.IO.Directory.GetFiles(carpeta, "*.mdf")
            Array.Sort(ficheros, StringComparer.OrdinalIgnoreCase)
        End Sub

        ' Nothing when the instance holds no database of that name.
        Default Public ReadOnly Property Item(ByVal nombre As String) As Database
            Get
                For Each f As String In ficheros
                    If String.Equals(System.IO.Path.GetFileNameWithoutExtension(f), nombre, StringComparison.OrdinalIgnoreCase) Then
                        Return New Database(f)
                    End If
                Next
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return ficheros.Length
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return ficheros.Select(Function(f) New Database(f)).GetEnumerator()
        End Function
    End Class

    Public Class Database
        Private ReadOnly fichero As String

        Friend Sub New(ByVal f As String)
            fichero = f
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return System.IO.Path.GetFileNameWithoutExtension(fichero)
            End Get
        End Property

        ' The size in MB, that of the database's file.
        Public ReadOnly Property Size As Double
            Get
                Return New System.IO.FileInfo(fichero).Length / 1048576.0
            End Get
        End Property
    End Class

    Public Enum DeviceType
        LogicalDevice
        Tape
        File
        Pipe
        VirtualDevice
    End Enum

    Public Class BackupDeviceItem
        Public ReadOnly Property Name As String
        Public ReadOnly Property DeviceType As DeviceType

        Public Sub New(ByVal nombre As String, ByVal tipo As DeviceType)
            Name = nombre
            DeviceType = tipo
        End Sub
    End Class

    Public Class PercentCompleteEventArgs
        Inherits EventArgs
        Public ReadOnly Property Percent As Integer

        Friend Sub New(ByVal p As Integer)
            Percent = p
        End Sub
    End Class

    Public Delegate Sub PercentCompleteEventHandler(ByVal sender As Object, ByVal e As PercentCompleteEventArgs)

    Public Class Restore
        Public Property Database As String = ""
        Public Property ReplaceDatabase As Boolean
        Public ReadOnly Property Devices As New List(Of BackupDeviceItem)
        Public Event PercentComplete As PercentCompleteEventHandler

        ' Copies the backup into <Database>.mdf of the server's instance, in ten steps.
        Public Sub SqlRestore(ByVal srv As Server)
            Dim destino As String = System.IO.Path.Combine(srv.Carpeta, Database & ".mdf")
            If System.IO.File.Exists(destino) AndAlso Not ReplaceDatabase Then
                Throw New InvalidOperationException("Restore failed: database '" & Database & "' already exists.")
            End If
            ' Only the first device is read, where real SMO restores from every item of Devices,
            ' since a backup can be striped across several; the bytes are copied as they are, with
            ' no backup format read, so the .mdf is the backup file itself.
            Using origen As System.IO.Stream = System.IO.File.OpenRead(Devices(0).Name),
                  salida As System.IO.Stream = System.IO.File.Create(destino)
                Dim paso As Long = Math.Max(1, (origen.Length + 9) \ 10)
                Dim buffer(CInt(paso) - 1) As Byte
                For p As Integer = 10 To 100 Step 10
                    Dim n As Integer = origen.Read(buffer, 0, buffer.Length)
                    salida.Write(buffer, 0, n)
                    RaiseEvent PercentComplete(Me, New PercentCompleteEventArgs(p))
                Next
            End Using
        End Sub
    End Class

End Namespace

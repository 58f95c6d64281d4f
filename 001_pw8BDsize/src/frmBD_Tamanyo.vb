''' <summary>
''' Shows a SQL Server database's size, as text and on a progress bar, for a server and database
''' named on the command line. On load, the /svr: and /db: arguments fill the two labels, and those
''' labels then serve as the connection target. A SMO connection is opened with a SQL login and the
''' database's Size is read. Without a server it shows an access warning, and any exception is
''' appended to a log file.
''' </summary>
Public Class frmBD_Tamanyo
    Private FileName As String = "pw8BD_size.log"

    Private Sub butSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSalir.Click
        Me.Close()
    End Sub

    Private Sub frmBD_Tamanyo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim sDatabase, sServer As String
            Dim cons As Microsoft.SqlServer.Management.Common.ServerConnection
            Dim srv As Microsoft.SqlServer.Management.Smo.Server
            Dim db As Microsoft.SqlServer.Management.Smo.Database
            sServer = "/svr:"
            sDatabase = "/db:"
            ' Matching ignores case because only the argument is lowercased, while the value keeps
            ' its case; a repeated switch overwrites the earlier one, so "/SVR:a /svr:b" gives
            ' "b".
            For Each argument As String In My.Application.CommandLineArgs
                If argument.ToLower.StartsWith(sServer) Then
                    lblServer.Text = argument.Remove(0, sServer.Length)
                End If
                If argument.ToLower.StartsWith(sDatabase) Then
                    lblDatabase.Text = argument.Remove(0, sDatabase.Length)
                End If
            Next
            ' Text compared as greater than "" means not empty; a missing /db: still reaches the
            ' lookup.
            If lblServer.Text > "" Then
                cons = New Microsoft.SqlServer.Management.Common.ServerConnection
                cons.LoginSecure = False
                ' The SQL Server login is taken from the program's .config file.
                cons.Login = My.Settings.Login
                cons.Password = My.Settings.Password
                cons.ServerInstance = lblServer.Text
                srv = New Microsoft.SqlServer.Management.Smo.Server(cons)
                db = srv.Databases(lblDatabase.Text)
                If IsNothing(db) Then
                    lblUsado.Text = "DB no encontrada"
                    ProgressBar1.Value = 0
                Else
                    lblUsado.Text = db.Size().ToString() + " Mb.."
                    ' Clamping to Maximum keeps a large size from overflowing the bar; with
                    ' Maximum 100, a size of 350.4 shows as 100.
                    ProgressBar1.Value = Math.Min(CInt(db.Size()), ProgressBar1.Maximum)
                End If
                db = Nothing
                srv = Nothing

            Else
                lblServer.Text = "Atención !"
                lblDatabase.Text = "ACCESO INCORRECTO"
                lblUsado.Text = ""
                ProgressBar1.Visible = False
            End If
        Catch ex As Exception
            Dim sLog As String = "Load " + DateTime.Now.ToString() + " " + ex.Message() + vbNewLine
            ' Any failure ends here and the form stays open, showing the error in place of the
            ' size; the log holds its message. The relative file name resolves against the
            ' working directory.
            lblUsado.Text = "Error de conexión"
            ' True appends, so earlier entries stay.
            My.Computer.FileSystem.WriteAllText(Me.FileName, sLog, True, System.Text.Encoding.ASCII)
        End Try
    End Sub
End Class

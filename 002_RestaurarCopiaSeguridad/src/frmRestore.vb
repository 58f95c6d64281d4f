' Lets the user pick a zipped SQL Server backup, extracts the .BAK it contains next to the zip,
' and restores it over a database on a local server instance. Loading the form sets the default
' folder and server, and enables the start button only when the remembered zip exists. Choosing a
' zip derives the .BAK path and database name from its file name, then extracts the entries.
' Starting runs an SMO restore whose progress events drive the bar; on failure the user may retry
' with a plain T-SQL RESTORE. Both exit buttons delete the extracted .BAK before closing.
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Ionic.Zip

Public Class frmRestore

    ''' <summary>
    ''' BakFile is the zip's dialog path with a .BAK extension; fullPathFile, rebuilt from txtRuta
    ''' and BakFile, is the file deleted on exit.
    ''' </summary>
    Private BakFile As String = ""
    Private ZipFileName As String = ""
    Private BakPath As String = ""
    Private fullPathFile As String = ""
    Private fullPathZipFile As String = ""
    ''' <summary>
    ''' WithEvents lets RS_PercentComplete receive progress. The same instance is reused for each
    ''' restore, so devices are added and removed around every call.
    ''' </summary>
    Private WithEvents RS As New Restore

    Private Sub butSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSalir.Click
        ' Elimino la copia recuperada para no gastar espacio en el cliente.....
        Dim f As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(fullPathFile)
        If f.Exists Then
            f.Delete()
        End If
        Me.Close()
    End Sub

    Private Sub frmRestore_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Compruebo si el fichero y directorio existen......
            txtRuta.Text = "C:\DalmeMex\Copias de Seguridad"
            lblServer.Text = ".\V8DATA"
            ' Before any selection ZipFileName is empty, so the zip path names the folder itself,
            ' which is not a file, and the button stays disabled.
            butComenzar.Enabled = Comprueba_Carpeta_y_Fichero()
            txtRuta.Text = "C:\DalmeMex\Copias de Seguridad"
        Catch ex As Exception
            MsgBox(ex.ToString, , "Entrando...")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the zip exists. It creates the folder if missing, returns the default
    ''' False when the zip is absent, and returns False on any exception.
    ''' </summary>
    Private Function Comprueba_Carpeta_y_Fichero() As Boolean
        ' Después de seleccionar el fichero y si este existe Activa el Sig. Botón.
        Dim dirInfo As System.IO.DirectoryInfo
        Dim zipInfo As System.IO.FileInfo

        Try
            dirInfo = My.Computer.FileSystem.GetDirectoryInfo(txtRuta.Text)
            If Not dirInfo.Exists Then
                dirInfo.Create()
            End If

            ' These two paths are shared state, used later for extraction and for deletion on
            ' exit.
            fullPathFile = My.Computer.FileSystem.CombinePath(txtRuta.Text, BakFile)
            fullPathZipFile = My.Computer.FileSystem.CombinePath(txtRuta.Text, ZipFileName)

            zipInfo = My.Computer.FileSystem.GetFileInfo(fullPathZipFile)
            If zipInfo.Exists Then
                Return True
            End If

        Catch
            Return False
        End Try

    End Function

    Private Sub butFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFile.Click

        Dim r As DialogResult
        Dim zip As ZipFile
        Dim entry As ZipEntry

        Try
            With OpenFileDialog1
                .InitialDirectory = Me.txtRuta.Text
                .Filter = "Copias de Dalmemex V8 |PW8*.ZIP"
                .FileName = BakFile
                r = .ShowDialog()

                If r = DialogResult.OK Then
                    ' Si se presiona el botón Ok.
                    txtRuta.Text = .InitialDirectory
                    ZipFileName = .FileName
                    ' The extension becomes ".BAK" whatever the case of ".ZIP".
                    BakFile = System.IO.Path.ChangeExtension(ZipFileName, ".BAK")
                    ' InStr is 1-based, so subtracting 1 gives the 0-based start of "PW8_".
                    ' Example: "C:\Copias\PW8_EMPRESA0001234_X.BAK" gives 11, Substring(10),
                    ' "PW8_EMPRESA0001234_X.BAK". Without "PW8_", InStr gives 0, Substring(-1)
                    ' throws, and the Catch shows it.
                    lblBakFile.Text = BakFile.Substring(InStr(BakFile, "PW8_") - 1)
                    ' Removing the file name leaves the folder with its trailing separator, e.g.
                    ' "C:\Copias\".
                    BakPath = BakFile.Replace(lblBakFile.Text, "")
                    ' The first 18 characters name the database, e.g. "PW8_EMPRESA0001234". A
                    ' shorter name throws.
                    lblDatabase.Text = lblBakFile.Text.Substring(0, 18)

                ElseIf r = DialogResult.Cancel Then
                    ZipFileName = ""
                    BakFile = ""
                    lblBakFile.Text = "[Vacio]"
                    lblDatabase.Text = ""
                End If

            End With
            ' Must run before ZipFile.Read, which uses the fullPathZipFile set here. After Cancel
            ' the path is the folder and Read throws.
            butComenzar.Enabled = Comprueba_Carpeta_y_Fichero()

            zip = ZipFile.Read(fullPathZipFile)
            ' Extraigo  el fichero DB en el directorio seleccionado...
            Using zip
                For Each entry In zip
                    ' Entries whose path resolves outside BakPath are skipped rather than
                    ' extracted.
                    If EntradaDentroDeCarpeta(BakPath, entry.FileName) Then
                        entry.Extract(BakPath, ExtractExistingFileAction.OverwriteSilently)
                    End If
                Next
            End Using

        Catch ex As Exception
            MsgBox(ex.ToString, , "Carpeta...")

        End Try
    End Sub

    ''' <summary>
    ''' Both paths go through GetFullPath, so ".." segments are resolved before comparing. Example:
    ''' base "C:\Copias\" and entry "..\w.bak" give "C:\w.bak", which fails the prefix test. The
    ''' added separator keeps "C:\Copias2\..." from matching "C:\Copias". An empty folder means the
    ''' current directory.
    ''' </summary>
    Private Shared Function EntradaDentroDeCarpeta(ByVal carpeta As String, ByVal nombre As String) As Boolean
        ' Comprueba que la entrada del ZIP se extrae dentro de la carpeta indicada.
        Dim basePath As String = System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(carpeta), ".", carpeta))
        If Not basePath.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
            basePath &= System.IO.Path.DirectorySeparatorChar.ToString()
        End If
        Dim destino As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(basePath, nombre))
        Return destino.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Sub butComenzar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butComenzar.Click
        ' Hiding both buttons stops further clicks while the restore runs.
        butSalir.Visible = False
        butComenzar.Visible = False
        Recuperar_Copia_Seguridad()
        ' Recuperar_Copia_Seguridad handles its own errors, so the .BAK is deleted and the form
        ' closes whether or not the restore worked.
        Dim f As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(fullPathFile)
        If f.Exists Then
            f.Delete()
        End If
        Me.Close()
    End Sub

    Private Sub Recuperar_Copia_Seguridad()
        Dim innerServer As Microsoft.SqlServer.Management.Smo.Server
        Dim innerBBDD As Microsoft.SqlServer.Management.Smo.Database
        Dim d As BackupDeviceItem

        Try
            gbSeleccion.Visible = False
            gbRestaurar.Visible = True
            ' SqlRestore runs on this thread and blocks it, so the group box is repainted now to
            ' be visible during the restore.
            gbRestaurar.Refresh()

            innerServer = New Microsoft.SqlServer.Management.Smo.Server(lblServer.Text)
            innerBBDD = innerServer.Databases(lblDatabase.Text)

            d = New BackupDeviceItem(BakFile, DeviceType.File)
            ' An existing database with the same name is overwritten.
            RS.ReplaceDatabase = True
            RS.Devices.Add(d)
            RS.Database = lblDatabase.Text
            RS.SqlRestore(innerServer)
            RS.Devices.Remove(d)

            innerBBDD = Nothing
            innerServer = Nothing

        Catch ex As Exception
            ' Retry runs the T-SQL path once; Cancel just returns to the caller.
            If MsgBox(ex.ToString, MsgBoxStyle.RetryCancel, "Restore...") = MsgBoxResult.Retry Then
                Recuperar_Copia_Seguridad_Alternativa()
            End If
        End Try
    End Sub

    Private Sub RS_PercentComplete(ByVal sender As System.Object, ByVal e As Microsoft.SqlServer.Management.Smo.PercentCompleteEventArgs) Handles RS.PercentComplete
        lblPercent.Text = e.Percent & " %"
        lblPercent.Refresh()
        ' This assumes the bar's range covers the 0 to 100 percent values.
        ProgressBar1.Value = e.Percent
    End Sub

    Private Sub Recuperar_Copia_Seguridad_Alternativa()

        Dim s As String
        Dim constrBuilder As SqlConnectionStringBuilder

        ' Unlike the SMO path, the database name, backup file and MOVE targets are all passed as
        ' parameters.
        s = "RESTORE DATABASE @Database FROM DISK=@BakFile" & _
                      " WITH MOVE @DataName TO @DataFile ,MOVE @LogName TO @LogFile"

        constrBuilder = New SqlConnectionStringBuilder
        constrBuilder.DataSource = lblServer.Text
        ' Connects with the current Windows user's credentials.
        constrBuilder.IntegratedSecurity = True

        Using cnn As New SqlConnection(constrBuilder.ConnectionString)
            Try
                cnn.Open()
                Dim comm As New SqlCommand(s, cnn)
                comm.Parameters.AddWithValue("@Database", lblDatabase.Text)
                comm.Parameters.AddWithValue("@BakFile", BakFile)
                ' The logical file names are assumed to be the database name and the database name
                ' plus "_LOG".
                comm.Parameters.AddWithValue("@DataName", lblDatabase.Text)
                ' The data and log files go to a fixed data folder under Program Files, named
                ' after the database.
                comm.Parameters.AddWithValue("@DataFile", My.Computer.FileSystem.SpecialDirectories.ProgramFiles & _
                      "\Microsoft SQL Server\MSSQL.1\MSSQL\Data\" & lblDatabase.Text & ".MDF")
                comm.Parameters.AddWithValue("@LogName", lblDatabase.Text & "_LOG")
                comm.Parameters.AddWithValue("@LogFile", My.Computer.FileSystem.SpecialDirectories.ProgramFiles & _
                      "\Microsoft SQL Server\MSSQL.1\MSSQL\Data\" & lblDatabase.Text & "_LOG.LDF")
                comm.ExecuteNonQuery()
            Catch ex As Exception
                ' The error is only shown here; the caller still deletes the .BAK and closes the
                ' form.
                MessageBox.Show(ex.Message, "Error en Restauración alternativa", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

End Class

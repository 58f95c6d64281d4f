' Builds and extracts zip archives with the DotNetZip library for COM callers. Each create method
' first deletes any existing archive at the target path, so the saved file holds only the newly
' added entries. It then adds content and saves inside a Using block. Each method catches all
' exceptions, shows the full exception text in a message box, and returns False; True means the
' save or extraction finished.
Imports Ionic.Zip
Imports Ionic.BZip2

Imports System.IO

<Microsoft.VisualBasic.ComClass("9db378f4-1805-4644-97c4-3904ae9b8961", "997355e8-0990-4be2-b2de-1eb8ba507150", "725b042f-ca1e-4f0a-b29f-4e3fdfb973e9")> _
Public Class MiZIP

    Public Const ClassId As String = "9db378f4-1805-4644-97c4-3904ae9b8961"
    Public Const InterfaceId As String = "997355e8-0990-4be2-b2de-1eb8ba507150"
    Public Const EventsId As String = "725b042f-ca1e-4f0a-b29f-4e3fdfb973e9"

    Public Function Comprimir(ByVal NombreFicheroZIP As String, ByVal DirectoryToZip As String) As Boolean
        Try
            If File.Exists(NombreFicheroZIP) Then File.Delete(NombreFicheroZIP)

            ' GetFiles without a search option lists only top-level files, so subfolders are not
            ' included.
            Dim filenames As String() = Directory.GetFiles(DirectoryToZip)

            Using zip As ZipFile = New ZipFile(NombreFicheroZIP)
                With zip
                    ' False discards each file's folder path and the empty string places every
                    ' entry at the archive root.
                    .AddFiles(filenames, False, "")
                    .Save()
                End With
            End Using

            Return True
        Catch ex As Exception
            ' The modal message box blocks the calling thread until the user dismisses it.
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Error en la compresión")
            Return False
        End Try
    End Function

    Public Function Comprimir_Carpeta(ByVal NombreFicheroZIP As String, ByVal DirectoryToZip As String) As Boolean
        Try
            If File.Exists(NombreFicheroZIP) Then File.Delete(NombreFicheroZIP)

            Using zip As ZipFile = New ZipFile(NombreFicheroZIP)
                With zip
                    ' AddDirectory also takes subfolders, storing paths relative to
                    ' DirectoryToZip.
                    .AddDirectory(DirectoryToZip)
                    .Save()
                End With
            End Using

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Error en la compresión")
            Return False
        End Try
    End Function

    Public Function Comprimir_Fichero(ByVal NombreFicheroZIP As String, ByVal NombreFicheroOriginal As String) As Boolean
        Try
            If File.Exists(NombreFicheroZIP) Then File.Delete(NombreFicheroZIP)

            Using zip As ZipFile = New ZipFile(NombreFicheroZIP)
                zip.AddFile(NombreFicheroOriginal, "")
                ' Zip64 extensions are used only when sizes exceed classic zip limits; the other
                ' create methods keep the library default.
                zip.UseZip64WhenSaving = Zip64Option.AsNecessary
                zip.Save()
            End Using

            Return True
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Error en la compresión")
            Return False
        End Try
    End Function

    Public Function Descomprimir(ByVal NombreFicheroZIP As String, ByVal DirectoryToUnZip As String) As Boolean
        Try
            Using zip As ZipFile = ZipFile.Read(NombreFicheroZIP)
                Dim e As ZipEntry
                For Each e In zip
                    ' Existing files are overwritten without prompting, and a failure midway
                    ' leaves the entries already extracted on disk.
                    e.Extract(DirectoryToUnZip, ExtractExistingFileAction.OverwriteSilently)
                Next
            End Using
            Return True
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly, "Error en la Descompresión")
            Return False
        End Try
    End Function


End Class

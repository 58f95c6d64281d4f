' Reads a named image from the assembly's embedded ImagenesApp resources and writes it to a file
' on disk.
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Resources

<Microsoft.VisualBasic.ComClass("1dcfa87d-5b20-41a6-b291-7933a0436ecd", "a4111743-7dd6-4ccd-bab8-49f89e400c43", "a846b554-114d-4007-968f-d943ab6857e1")> _
Public Class MisPNG

    Public Const ClassId As String = "1dcfa87d-5b20-41a6-b291-7933a0436ecd"
    Public Const InterfaceId As String = "a4111743-7dd6-4ccd-bab8-49f89e400c43"
    Public Const EventsId As String = "a846b554-114d-4007-968f-d943ab6857e1"

    Public Sub GrabarFichero(ByVal FileName As String)
        Dim rm As New ResourceManager("NetPwInterno.ImagenesApp", Me.GetType().Assembly)
        ' The cast requires the object stored under that resource name to be an Image.
        Dim i As Image = CType(rm.GetObject(FileName), Image)
        ' The relative path resolves against the current working directory, so each call replaces
        ' the same t.png.
        i.Save("t.png")

    End Sub

End Class

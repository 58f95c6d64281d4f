' Captures the whole primary screen, or the screen area covered by a form, into a bitmap and puts
' it on the clipboard. The thumbnail routine runs the full capture first and reads the image back
' from the clipboard, so the clipboard is the state the methods share, and each call overwrites
' it.
Imports Ionic.Zip
Imports System.Data
Imports System.Windows.Forms

<ComClass("bbe60f4d-3cb3-4c20-a6b3-f8fc365184c1", "6a0d8063-3790-4a8b-9397-07fc38feed20", "4831108d-3df6-49b2-a8e2-984039df0819")> _
Public Class CapturaPantalla

    Public Const ClassId As String = "bbe60f4d-3cb3-4c20-a6b3-f8fc365184c1"
    Public Const InterfaceId As String = "6a0d8063-3790-4a8b-9397-07fc38feed20"
    Public Const EventsId As String = "4831108d-3df6-49b2-a8e2-984039df0819"

    '' poner abajo los metodos
    Public Sub Completa()
        Dim PicBox As New PictureBox
        Dim gC As Graphics = PicBox.CreateGraphics
        Dim Sz As Size = Screen.PrimaryScreen.Bounds.Size
        ' The PictureBox graphics only sets the new bitmap's resolution; the pixels come from
        ' CopyFromScreen.
        Dim curBmp = New Bitmap(Sz.Width, Sz.Height, gC)
        Dim g As Graphics = Graphics.FromImage(curBmp)
        With g
            .CopyFromScreen(0, 0, 0, 0, Sz)
        End With
        Clipboard.SetImage(curBmp)
        g.Dispose()
        gC.Dispose()
        PicBox.Dispose()
    End Sub
    Public Sub Activa(ByVal mForm As Form)
        Dim PicBox As New PictureBox
        Dim gC As Graphics = PicBox.CreateGraphics
        Dim Sz As Size = mForm.Size
        Dim curBmp = New Bitmap(Sz.Width, Sz.Height, gC)
        Dim g As Graphics = Graphics.FromImage(curBmp)
        With g
            ' The source starts at the form's Location and uses its outer Size, so borders and the
            ' title bar are included.
            .CopyFromScreen(mForm.Location.X, mForm.Location.Y, 0, 0, Sz)
        End With
        Clipboard.SetImage(curBmp)
        g.Dispose()
        gC.Dispose()
        PicBox.Dispose()
    End Sub
    Public Sub GrabarCompleta()
    End Sub
    Public Sub GrabarMiniatura(ByVal sPath As String)
        ' Completa must run first, because the image is read back from the clipboard it has just
        ' filled.
        Completa()


        If Clipboard.GetDataObject IsNot Nothing Then
            Dim dataObjeto As IDataObject = Clipboard.GetDataObject()
            If dataObjeto.GetDataPresent(DataFormats.Bitmap) Then
                Dim Image1 As Image = CType(dataObjeto.GetData(DataFormats.Bitmap, True), Image)
                Dim Sz As Size = Screen.PrimaryScreen.Bounds.Size
                ' The thumbnail is a quarter of the primary screen size on each side, so 1920x1080
                ' gives 480x270. If there is no bitmap on the clipboard, nothing is saved.
                Dim thumb As Image = Image1.GetThumbnailImage(CInt(Sz.Width * 0.25), CInt(Sz.Height * 0.25), Nothing, Nothing)
                ' The file is always named desktop.JPG in sPath.
                thumb.Save(IO.Path.Combine(sPath, "desktop.JPG"), System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
        End If

    End Sub
End Class

' Reports the screen's horizontal and vertical DPI as text for COM callers, using the Graphics of
' a control that is never shown.
Imports System.Drawing
Imports System.Windows.Forms
<Microsoft.VisualBasic.ComClass("c16ce11a-a397-428a-932d-f02ef7d8e566", "1010bb78-3c30-4797-849f-c94f3cc72751", "94d44e52-b6a2-4ee4-a385-f36aa4cbc4df")> _
Public Class ResolucionPantalla

    Public Const ClassId As String = "c16ce11a-a397-428a-932d-f02ef7d8e566"
    Public Const InterfaceId As String = "1010bb78-3c30-4797-849f-c94f3cc72751"
    Public Const EventsId As String = "94d44e52-b6a2-4ee4-a385-f36aa4cbc4df"

    Public ReadOnly Property DPI() As String
        Get
            Dim g As Graphics
            Dim pb As New PictureBox
            ' The PictureBox exists only to supply a Graphics whose DpiX and DpiY reflect the
            ' display.
            g = pb.CreateGraphics
            Dim salida As String
            ' For example, a 96 DPI display yields "96x96".
            salida = String.Format("{0}x{1}", g.DpiX, g.DpiY)
            g.Dispose()
            pb.Dispose()
            Return salida
        End Get
    End Property
End Class

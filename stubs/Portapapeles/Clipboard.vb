' Stand-in for the clipboard that CapturaPantalla uses, compiled into NetPwInterno: Mono's X11
' clipboard carries text but drops images. This one holds the last image in the process, with
' only the members that CapturaPantalla calls.
Friend NotInheritable Class Clipboard

    Private Shared datos As IDataObject

    Public Shared Sub SetImage(ByVal imagen As Image)
        datos = New DataObject()
        datos.SetData(DataFormats.Bitmap, True, imagen)
    End Sub

    Public Shared Function GetDataObject() As IDataObject
        Return datos
    End Function
End Class

' Stand-in for the SendKeys that frmMain uses, compiled into V8ActivarLicencia: under Mono's X11
' driver SendKeys.Send delivers nothing. Only the key that the form sends, {TAB}, which moves the
' focus to the next control of the form that holds it.
Friend NotInheritable Class SendKeys

    Public Shared Sub Send(ByVal keys As String)
        Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.ContainsFocus)
        If keys = "{TAB}" AndAlso f IsNot Nothing Then f.SelectNextControl(f.ActiveControl, True, True, True, True)
    End Sub
End Class

' Stand-in for the licence key algorithm, which is not part of this source, compiled into
' V8ActivarLicencia. It gives no key at all, so no typed key can equal it and the check refuses
' every key.
Module ClaveSeguridad

    Public Function obtenerClaveSeguridad_V8(ByVal NumeroSerie As String, ByVal NombreComercial As String, ByVal IDmaquina As String) As String
        Return Nothing
    End Function
End Module

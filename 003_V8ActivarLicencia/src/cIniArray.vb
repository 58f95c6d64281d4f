''' <summary>
''' Reads and writes the values of an INI file: "[Section]" lines, then "Key=Value" lines.
''' Sections and keys match in any case.
''' </summary>
Public Class cIniArray

    ''' <summary>
    ''' The value of Key in Section, or Predeterminado when the file, the section or the key is missing.
    ''' </summary>
    Public Function IniGet(ByVal Fichero As String, ByVal Seccion As String, ByVal Clave As String, ByVal Predeterminado As String) As String
        If Not IO.File.Exists(Fichero) Then Return Predeterminado
        Dim lineas As New List(Of String)(IO.File.ReadAllLines(Fichero))
        Dim i As Integer = BuscarClave(lineas, Seccion, Clave)
        If i < 0 Then Return Predeterminado
        Return lineas(i).Substring(lineas(i).IndexOf("="c) + 1).Trim()
    End Function

    ''' <summary>
    ''' Writes Key=Value in Section, making the file, the section or the key when missing and
    ''' keeping the rest of the file.
    ''' </summary>
    Public Sub IniWrite(ByVal Fichero As String, ByVal Seccion As String, ByVal Clave As String, ByVal Valor As String)
        Dim lineas As New List(Of String)
        If IO.File.Exists(Fichero) Then lineas.AddRange(IO.File.ReadAllLines(Fichero))
        Dim i As Integer = BuscarClave(lineas, Seccion, Clave)
        If i >= 0 Then
            lineas(i) = Clave & "=" & Valor
        Else
            Dim s As Integer = BuscarSeccion(lineas, Seccion)
            If s < 0 Then
                lineas.Add("[" & Seccion & "]")
                s = lineas.Count - 1
            End If
            ' After the section's last line that is not blank.
            Dim fin As Integer = s
            For j As Integer = s + 1 To lineas.Count - 1
                If lineas(j).Trim().StartsWith("[") Then Exit For
                If lineas(j).Trim() <> "" Then fin = j
            Next
            lineas.Insert(fin + 1, Clave & "=" & Valor)
        End If
        IO.File.WriteAllLines(Fichero, lineas)
    End Sub

    Private Function BuscarSeccion(ByVal lineas As List(Of String), ByVal Seccion As String) As Integer
        Return lineas.FindIndex(Function(l) String.Equals(l.Trim(), "[" & Seccion & "]", StringComparison.OrdinalIgnoreCase))
    End Function

    ' The line of the key within its section, or -1.
    Private Function BuscarClave(ByVal lineas As List(Of String), ByVal Seccion As String, ByVal Clave As String) As Integer
        Dim s As Integer = BuscarSeccion(lineas, Seccion)
        If s < 0 Then Return -1
        For j As Integer = s + 1 To lineas.Count - 1
            Dim l As String = lineas(j).Trim()
            If l.StartsWith("[") Then Exit For
            If l.Contains("=") AndAlso String.Equals(l.Substring(0, l.IndexOf("="c)).Trim(), Clave, StringComparison.OrdinalIgnoreCase) Then Return j
        Next
        Return -1
    End Function
End Class

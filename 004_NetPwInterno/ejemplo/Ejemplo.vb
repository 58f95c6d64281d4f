' An example of a caller of NetPwInterno: it creates the library's classes by their ProgId, late
' bound, as the program that uses the library does, and prints their results.
' Use: Ejemplo.exe <folder to compress>
Module Ejemplo
    Sub Main(ByVal args As String())
        Dim carpeta As String = If(args.Length > 0, args(0), ".")
        Dim zip As Object = CreateObject("NetPwInterno.MiZIP")
        Dim fichero As String = IO.Path.Combine(IO.Path.GetTempPath(), "ejemplo.zip")
        Console.WriteLine("MiZIP.Comprimir: " & zip.Comprimir(fichero, carpeta) & " (" & fichero & ")")
        Dim cifrado As Object = CreateObject("NetPwInterno.Encriptado")
        Dim texto As String = cifrado.Cifrar("Hola")
        Console.WriteLine("Encriptado.Cifrar(""Hola""): " & texto & " -> " & cifrado.Descifrar(texto))
        Console.WriteLine("Internet.ExisteConexion(""127.0.0.1""): " & CreateObject("NetPwInterno.Internet").ExisteConexion("127.0.0.1"))
        Console.WriteLine("SQLServer2005.InstanciasInstaladas: " & CreateObject("NetPwInterno.SQLServer2005").InstanciasInstaladas())
    End Sub
End Module

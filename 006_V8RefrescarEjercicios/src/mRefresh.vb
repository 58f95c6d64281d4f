' Reads the /svr:, /emp:, /sec: and /path: switches and connects to a SQL Server instance with a
' SQL login. For each database whose name starts with PW8_EMP<emp>_<sec>, it makes sure an empty
' marker file Ejer<suffix>.<emp> exists in the path. When the server lists more than four
' databases, that company's marker files are deleted first. Errors are appended to a log, and
' missing switches or errors end with the console banner and an exit.
Option Strict On
Option Explicit On

Imports System.IO
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo

Module mRefresh

  ''' <summary>
  ''' The path is relative, so the log lands in the current working directory.
  ''' </summary>
  Private FileName As String = "V8RefrescarEjercicios.log"

  Sub Main()
    Dim sSvr, sSvr_Value As String
    Dim sEmp, sEmp_Value As String
    Dim sSec, sSec_Value, sRuta, sRuta_Value As String
    Dim sDB, sId As String
    Dim sArg As String
    Dim wSvr As Server
    Dim wDB As Microsoft.SqlServer.Management.Smo.Database
    Dim Conexion As ServerConnection
    'Recupera los argumentos de aplicaci'on.
    Try
      sSvr = "/svr:" : sSvr_Value = ""
      sEmp = "/emp:" : sEmp_Value = ""
      sSec = "/sec:" : sSec_Value = ""
      sRuta = "/path:" : sRuta_Value = ""
      For Each sArg In My.Application.CommandLineArgs
        ' Only the switch prefix is matched case-insensitively, and the value keeps its case. If a
        ' switch repeats, the last one wins, so "/EMP:12" gives "12".
        If sArg.ToLower.StartsWith(sSvr) Then
          sSvr_Value = sArg.Remove(0, sSvr.Length)
        End If
        If sArg.ToLower.StartsWith(sEmp) Then
          sEmp_Value = sArg.Remove(0, sEmp.Length)
        End If
        If sArg.ToLower.StartsWith(sSec) Then
          sSec_Value = sArg.Remove(0, sSec.Length)
        End If
        If sArg.ToLower.StartsWith(sRuta) Then
          sRuta_Value = sArg.Remove(0, sRuta.Length)
        End If
      Next
      'Comprueba que existan argumentos.
      sDB = "PW8_EMP" & sEmp_Value & "_" & sSec_Value
      sId = ""
      ' All four values must be non-empty. For example, emp 12 and sec 3 give the prefix
      ' PW8_EMP12_3.
      If sSvr_Value > "" And sEmp_Value > "" And sSec_Value > "" And sRuta_Value > "" Then
        'Se conecta a la instancia
        Conexion = New ServerConnection
        Conexion.LoginSecure = False
        ' The SQL Server login is taken from the program's .config file.
        Conexion.Login = My.Settings.Login
        Conexion.Password = My.Settings.Password
        Conexion.ServerInstance = sSvr_Value
        'Se conecta a la instancia.
        wSvr = New Server(Conexion)
        ' With four or fewer databases, existing marker files are kept and only missing ones are
        ' added.
        If wSvr.Databases.Count > 4 Then
          Call Borrar_Ficheros_Ejercicios(sRuta_Value, sEmp_Value)
        End If
        For Each wDB In wSvr.Databases
          If wDB.Name.ToUpper.StartsWith(sDB) Then
            ' For example, the database PW8_EMP12_3X1 yields the suffix "X1" and the file Ejer
            ' X1.12.
            sId = wDB.Name.Remove(0, sDB.Length)
            Call Comprueba_Fichero(sRuta_Value, sEmp_Value, sId)
          End If
        Next
        End
      Else
        Call Exit_Apps()
      End If
    Catch ex As Exception
      Dim Mensaje As String = "Main " & DateTime.Now.ToString & " " & ex.Message & vbNewLine
      My.Computer.FileSystem.WriteAllText(FileName, Mensaje, True, System.Text.Encoding.ASCII)
      Call Exit_Apps()
    End Try
    'Fin de proceso.
  End Sub

  Private Sub Comprueba_Fichero(ByVal sPath As String, ByVal sEmpresa As String, ByVal sEjercicio As String)
    Try
      Dim sFichero As String = My.Computer.FileSystem.CombinePath(sPath, "Ejer" & sEjercicio & "." & sEmpresa)
      Dim fileF As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(sFichero)
      If fileF.Exists = False Then
        ' Create returns an open stream, and closing it leaves an empty file without holding a
        ' handle.
        fileF.Create().Close()
      End If
    Catch ex As Exception
      My.Computer.FileSystem.WriteAllText(FileName, "Comprueba_Fichero " & DateTime.Now.ToString & " " & ex.Message & vbNewLine, True, System.Text.Encoding.ASCII)
    End Try
  End Sub

  Private Sub Borrar_Ficheros_Ejercicios(ByVal sPath As String, ByVal sEmpresa As String)
    Try
      ' Errors from the wildcard delete, including no matching files, are ignored.
      Kill(sPath & "\Ejer*." & sEmpresa)
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Prints the banner and then stops the process with End, so nothing after a call to it runs.
  ''' </summary>
  Private Sub Exit_Apps()
    'Presentaci'on en consola.
    Console.WriteLine(My.Application.Info.Title)
    Console.WriteLine("-".PadLeft(My.Application.Info.Title.Length, "-"c))
    Console.WriteLine(My.Application.Info.Description)
    Console.WriteLine("(C) 1989-" & DateTime.Now.Year.ToString & " " & My.Application.Info.CompanyName)
    Console.WriteLine(vbNewLine)
    End
  End Sub

End Module

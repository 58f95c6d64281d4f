' Installs NetPwInterno.dll from the executable's folder into the global assembly cache and
' registers it, or with /u removes and unregisters it. Arguments only set two exclusive flags that
' Main then acts on, and any exception is printed to the console.
Option Strict On
Imports System.EnterpriseServices.Internal
Module Module1
    Sub Main()
        Dim directorio_actual As String = My.Application.Info.DirectoryPath & "\"
        Try
            Dim Parametro_des As String = "/u"
            Dim Des_Activo As Boolean = False
            Dim Parametro_ins As String = "/i"
            Dim Ins_Activo As Boolean = False
            ' Arguments are lowercased and matched by prefix, so "/U" or "/install" also count; if
            ' both appear, the later one wins.
            For Each Arg As String In My.Application.CommandLineArgs
                If Arg.ToLower.StartsWith(Parametro_des) Then
                    Des_Activo = True
                    Ins_Activo = False
                End If
                If Arg.ToLower.StartsWith(Parametro_ins) Then
                    Ins_Activo = True
                    Des_Activo = False
                End If
            Next
            ' No arguments means install, but arguments matching neither prefix leave both flags
            ' off and lead to the banner.
            If My.Application.CommandLineArgs.Count = 0 Then
                Ins_Activo = True
                Des_Activo = False
            End If
            Dim publicador As New Publish
            If Ins_Activo Then
                publicador.GacInstall(directorio_actual & "NetPwInterno.dll")
                publicador.RegisterAssembly(directorio_actual & "NetPwInterno.dll")
            End If
            If Des_Activo Then
                publicador.GacRemove(directorio_actual & "NetPwInterno.dll")
                publicador.UnRegisterAssembly(directorio_actual & "NetPwInterno.dll")
            End If
            If Not Ins_Activo And Not Des_Activo Then
                Exit_Apps()
            End If
        Catch ex As Exception
            ' The folder shows where the DLL was sought; ReadKey keeps the console open.
            Console.WriteLine(directorio_actual)
            Console.WriteLine(ex.ToString)
            Console.ReadKey()
        End Try
    End Sub
    ''' <summary>
    ''' Prints a dash-underlined banner from the assembly info, then End stops the process.
    ''' </summary>
    Private Sub Exit_Apps()
        Console.WriteLine(My.Application.Info.Title)
        Console.WriteLine("-".PadLeft(My.Application.Info.Title.Length, "-"c))
        Console.WriteLine(My.Application.Info.Description)
        Console.WriteLine("(C) 1989-" & Date.Now.Year.ToString & " " & My.Application.Info.CompanyName)
        Console.WriteLine(vbCrLf)
        End
    End Sub
End Module

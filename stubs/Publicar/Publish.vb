' Stand-in for System.EnterpriseServices.Internal.Publish (under Mono each of its members throws
' NotImplementedException), compiled into RegPwInterno in place of the framework's class: only
' the four members that Module1 calls. The GAC is Mono's, through its gacutil; the COM classes
' (those marked ComClass) are recorded in Mono's registry, under HKEY_CLASSES_ROOT, as
' <ProgId> (its CLSID) and CLSID\{ClassId} (its ProgID), each naming the class.
Imports Microsoft.Win32

Namespace Global.System.EnterpriseServices.Internal

    Friend Class Publish

        Public Sub GacInstall(ByVal AssemblyPath As String)
            Gacutil("-i """ & Ruta(AssemblyPath) & """")
        End Sub

        Public Sub GacRemove(ByVal AssemblyPath As String)
            Gacutil("-u " & Reflection.AssemblyName.GetAssemblyName(Ruta(AssemblyPath)).Name)
        End Sub

        Public Sub RegisterAssembly(ByVal AssemblyPath As String)
            For Each t As Type In ClasesCom(AssemblyPath)
                Using k As RegistryKey = Registry.ClassesRoot.CreateSubKey(ProgId(t))
                    k.SetValue("", t.FullName)
                    k.CreateSubKey("CLSID").SetValue("", t.GUID.ToString("B"))
                End Using
                Using k As RegistryKey = Registry.ClassesRoot.CreateSubKey("CLSID\" & t.GUID.ToString("B"))
                    k.SetValue("", t.FullName)
                    k.CreateSubKey("ProgID").SetValue("", ProgId(t))
                End Using
            Next
        End Sub

        Public Sub UnRegisterAssembly(ByVal AssemblyPath As String)
            For Each t As Type In ClasesCom(AssemblyPath)
                Registry.ClassesRoot.DeleteSubKeyTree(ProgId(t), False)
                Registry.ClassesRoot.DeleteSubKeyTree("CLSID\" & t.GUID.ToString("B"), False)
            Next
        End Sub

        ' The caller's Windows path, with this system's separators.
        Private Shared Function Ruta(ByVal AssemblyPath As String) As String
            Return AssemblyPath.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

        Private Shared Function ClasesCom(ByVal AssemblyPath As String) As IEnumerable(Of Type)
            Return Reflection.Assembly.LoadFrom(Ruta(AssemblyPath)).GetExportedTypes().Where(
                Function(t) t.IsDefined(GetType(Microsoft.VisualBasic.ComClassAttribute), False))
        End Function

        Private Shared Function ProgId(ByVal t As Type) As String
            Dim a = CType(Attribute.GetCustomAttribute(t, GetType(Runtime.InteropServices.ProgIdAttribute)), Runtime.InteropServices.ProgIdAttribute)
            Return If(a Is Nothing, t.FullName, a.Value)
        End Function

        Private Shared Sub Gacutil(ByVal argumentos As String)
            Dim psi As New ProcessStartInfo("gacutil", argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True}
            Using p As Process = Process.Start(psi)
                Dim salida As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                If p.ExitCode <> 0 Then Throw New InvalidOperationException("gacutil " & argumentos & ": " & salida)
            End Using
        End Sub
    End Class

End Namespace

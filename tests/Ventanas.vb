Imports System.Threading

' Starts a window program as its users do: its entry point, My.MyApplication.Main, on a thread
' of its own with the arguments given; then finds its forms and acts on them on that thread.
Friend Module Ventanas

    Public Function Arrancar(ByVal programa As Reflection.Assembly, ParamArray args As String()) As Thread
        Dim t As New Thread(Sub() programa.EntryPoint.Invoke(Nothing, New Object() {args}))
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    ' The first open form that fits, waiting up to ten seconds for it.
    Public Function Esperar(Of T As Form)(Optional ByVal cumple As Func(Of Form, Boolean) = Nothing, Optional ByVal segundos As Integer = 10) As T
        Dim hasta As Date = Date.Now.AddSeconds(segundos)
        Do
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                If TypeOf f Is T AndAlso f.IsHandleCreated AndAlso EnUI(f, Function() Mostrada(f)) AndAlso (cumple Is Nothing OrElse cumple(f)) Then Return CType(f, T)
            Next
            If Date.Now > hasta Then Throw New TimeoutException("No form " & GetType(T).Name)
            Thread.Sleep(20)
        Loop
    End Function

    ' Shown, after its Load has ended: Mono's form marks it in this field.
    Private Function Mostrada(ByVal f As Form) As Boolean
        Return f.Visible AndAlso CBool(GetType(Form).GetField("shown_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
    End Function

    Public Function EnUI(Of R)(ByVal f As Control, ByVal accion As Func(Of R)) As R
        Return CType(f.Invoke(accion), R)
    End Function

    Public Sub EnUI(ByVal f As Control, ByVal accion As Action)
        f.Invoke(accion)
    End Sub

    ' Clicks without waiting, for a click that opens a modal window.
    Public Sub Pulsar(ByVal b As Button)
        b.BeginInvoke(New Action(AddressOf b.PerformClick))
    End Sub

    ' Runs a call that shows windows on a UI thread of its own, as a caller's window would.
    Public Function EnHilo(Of R)(ByVal llamada As Func(Of R)) As R
        Dim resultado As R
        Dim t As New Thread(Sub() resultado = llamada())
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Terminar(t)
        Return resultado
    End Function

    ' Waits for the program's thread to end, that is, for its main form to close.
    Public Sub Terminar(ByVal t As Thread)
        Assert.True(t.Join(10000), "the program did not end: " & String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType().Name & "/" & f.Text & "/" & f.Visible)))
    End Sub

    ' Answers the message box with that title by the button that reads boton; returns its text.
    Public Function Responder(ByVal titulo As String, ByVal boton As String, Optional ByVal segundos As Integer = 10) As String
        Dim d = Esperar(Of Form)(Function(x) x.Text = titulo, segundos)
        ' Mono's message box paints its text itself, from this field.
        Dim texto = d.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(d)
        EnUI(d, Sub() Controles(d).OfType(Of Button).First(Function(x) x.Text.Replace("&", "") = boton).PerformClick())
        Do While Application.OpenForms.Cast(Of Form).Contains(d)
            Thread.Sleep(50)
        Loop
        ' A person's pause, so that the dialog's own message loop ends before the next action.
        Thread.Sleep(500)
        Return CStr(texto)
    End Function

    ' Closes the form, again while a modal window that was closing keeps it from closing, until
    ' the program's thread ends.
    Public Sub Cerrar(ByVal f As Form, ByVal t As Thread)
        Dim hasta As Date = Date.Now.AddSeconds(10)
        Do
            If f.IsHandleCreated Then f.BeginInvoke(New Action(AddressOf f.Close))
        Loop Until t.Join(300) OrElse Date.Now > hasta
        Terminar(t)
    End Sub

    ' All the controls of a form, nested ones included.
    Public Function Controles(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(h) {h}.Concat(Controles(h)))
    End Function
End Module

' A SQL Server of the stand-in for one test: a new folder with the instance V8DATA and the given
' databases (name and size in MB), named by SQLSERVER_STANDIN_DIR.
Friend Module ServidorSql

    Public Function Instancia(ParamArray bases As KeyValuePair(Of String, Integer)()) As String
        Dim raiz As String = Carpeta()
        Dim inst As String = Directory.CreateDirectory(Path.Combine(raiz, "V8DATA")).FullName
        Environment.SetEnvironmentVariable("SQLSERVER_STANDIN_DIR", raiz)
        For Each b In bases
            Using fs = File.Create(Path.Combine(inst, b.Key & ".mdf"))
                fs.SetLength(b.Value * 1048576L)
            End Using
        Next
        Return inst
    End Function

    Public Function Base(ByVal nombre As String, Optional ByVal mb As Integer = 0) As KeyValuePair(Of String, Integer)
        Return New KeyValuePair(Of String, Integer)(nombre, mb)
    End Function

    ' A new empty folder, also made the working folder.
    Public Function Carpeta() As String
        Dim c As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "pruebas", Guid.NewGuid().ToString("N"))).FullName
        Directory.SetCurrentDirectory(c)
        Return c
    End Function
End Module

' The stand-in servers, started as processes for a test.
Friend Module Procesos

    ' Starts a stand-in program of the tests' folder and waits for the line it prints when ready.
    Public Function Lanzar(ByVal programa As String, ByVal ParamArray args As String()) As Process
        Dim psi As New ProcessStartInfo("mono", String.Join(" ", {Path.Combine(AppDomain.CurrentDomain.BaseDirectory, programa)}.Concat(args).Select(Function(a) """" & a & """")))
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Dim p = Process.Start(psi)
        p.StandardOutput.ReadLine()
        Return p
    End Function

    ' Runs a console program as its users do, in the working folder, a key ready on its input;
    ' returns what it printed.
    Public Function Ejecutar(ByVal exe As String, ByVal ParamArray args As String()) As String
        Dim psi As New ProcessStartInfo("mono", String.Join(" ", {exe}.Concat(args).Select(Function(a) """" & a & """")))
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardInput = True
        Using p = Process.Start(psi)
            p.StandardInput.WriteLine("x")
            Dim salida = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return salida
        End Using
    End Function

    Public Sub Parar(ByVal p As Process)
        p.Kill()
        p.WaitForExit()
    End Sub
End Module

Imports Stock

''' <summary>
''' For the job tests: the session as Main leaves it on the SQL Server stand-in (the seed's company 1, branch 1
''' and user ADMIN as the login sets them, the settings loaded, the modules verified so that the user has the
''' menu's rights), its main window, and a click on one of its menu items with the message boxes closed.
''' Use it in a test class of a collection of its own, with its own SqlServerFixture; run the screens under Cultura("es-PY") as Main does.
''' </summary>
Public Module Sesion

    ''' <summary>The message boxes closed during the last Abrir or Pulsar, by their text.</summary>
    Public ReadOnly Mensajes As New List(Of String)

    ''' <summary>Opens the session and shows a new main window (Principal.MDI).</summary>
    Public Function Abrir() As MDIStock2
        If Principal.MDI IsNot Nothing Then Principal.MDI.Dispose()
        ' The earlier tests' screens are finalized here, while no screen draws: Mono's finalizer thread frees their drawing
        ' objects (libgdiplus), which does not bear that beside a screen drawing on the test's thread.
        GC.Collect() : GC.WaitForPendingFinalizers()
        ' The screens' awaits resume on this test's thread, as on Main's: Mono's context posts them to the control it made on the first
        ' thread that made one, and an async test run before may have left the tests on another thread, where nothing pumps them.
        Dim aqui As New Control
        aqui.CreateControl()
        GetType(WindowsFormsSynchronizationContext).GetField("invoke_control", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)?.SetValue(Nothing, aqui)
        Principal.NumSistemas = "2"
        Principal.Entrar = 1
        Principal.EmpCodigo = 1 : Principal.EmpDescripcion = "EMPRESA"
        Principal.SucCodigo = 1 : Principal.SucDescripcion = "CASA CENTRAL" : Principal.SucCodigoPertenece = "1"
        Principal.UsuCodigo = 1 : Principal.UsuDescripcion = "ADMIN" : Principal.UsuNivel = 1 : Principal.UsuPassword = "admin"
        Principal.ConfiguracionFactura()
        CargarConfiguraciones()
        Principal.ConfiguracionVenta()
        Principal.ParametrosContables()
        Principal.funcion = New Funcion.Funcion
        Principal.informe = New SentInformes.Informes With {.empCodigo = 1, .empDescripcion = "EMPRESA"}
        Principal.MDI = New MDIStock2
        Principal.VerificarModulos() ' Stock > Módulos > Verificar Módulos
        Cerrando(Sub() Principal.MDI.Show(), Nothing)
        Return Principal.MDI
    End Function

    ''' <summary>
    ''' Principal.CargarConfiguraciones on this collection's stand-in: Principal's configuration reader, which
    ''' connects once per program, is made again first.
    ''' </summary>
    Public Sub CargarConfiguraciones()
        GetType(Principal).GetField("objConfiguracion", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, New SentConfiguracion.Configuracion)
        Principal.CargarConfiguraciones()
    End Sub

    ''' <summary>
    ''' Clicks the main window's menu item of that name and returns the form it opened: the new MDI child, or
    ''' the modal dialog, on which enDialogo runs before the dialog is closed. Nothing if it opened none.
    ''' </summary>
    Public Function Pulsar(ByVal item As String, Optional ByVal enDialogo As Action(Of Form) = Nothing) As Form
        Dim antes = Principal.MDI.MdiChildren
        Dim opcion = CType(GetType(MDIStock2).GetProperty(item, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Principal.MDI), ToolStripItem)
        Dim dialogo = Cerrando(Sub() opcion.PerformClick(), enDialogo)
        Application.DoEvents()
        Return If(dialogo, Principal.MDI.MdiChildren.Except(antes).FirstOrDefault())
    End Function

    ''' <summary>Runs accion (on a form that is shown, not modal) with the message boxes it shows closed.</summary>
    Public Sub Cerrar(ByVal accion As Action)
        Cerrando(accion, Nothing)
    End Sub

    ''' <summary>
    ''' Runs accion while a timer closes each message box it shows; the first other modal form gets enDialogo
    ''' and is closed. Returns that form.
    ''' </summary>
    Private Function Cerrando(ByVal accion As Action, ByVal enDialogo As Action(Of Form)) As Form
        Dim dialogo As Form = Nothing
        Mensajes.Clear()
        Using reloj As New Timer With {.Interval = 200}
            AddHandler reloj.Tick,
                Sub()
                    For Each abierto In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
                        If abierto.GetType().DeclaringType Is GetType(MessageBox) Then
                            Dim texto = abierto.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                            Mensajes.Add(If(texto Is Nothing, abierto.Text, CStr(texto.GetValue(abierto))))
                            abierto.Close()
                        ElseIf dialogo Is Nothing Then
                            dialogo = abierto
                            enDialogo?.Invoke(abierto)
                            If abierto.Visible Then abierto.Close() ' unless enDialogo closed it: Mono would validate its boxes again
                            ' Mono validates every box on closing: a bound box that its data refuses keeps the dialog open.
                            If abierto.Visible Then abierto.DialogResult = DialogResult.Cancel
                        End If
                    Next
                End Sub
            reloj.Start()
            accion()
        End Using
        Return dialogo
    End Function

End Module

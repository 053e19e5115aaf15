' Assigns a donation's amounts, split by branch line, to social workers as vouchers, and keeps the
' running totals consistent while doing so. The user first picks a donation in TextBox3, either by
' navigating the list loaded into dtCodigo or through a lookup. The user then picks a branch line:
' TextBox5 holds the branch and TextBox2.Tag holds the donation line. Next comes the service in
' TextBox1. Amounts are then entered per worker (TextBox6) in TxtMoneda1. AsignarDataBinds and
' AsignarDataBindsBuscar copy the current record into the controls and then drop the bindings.
' CargarGrilla refills dt and the grid, and GrabarPrecio saves a row only after calcularTotales
' sets guardarvale. The fields modificar, lineavale and codvaleDet tie a clicked grid row to the
' edit and delete paths.
Imports WinPopup
Namespace Stock
Partial Public Class CargaVale
    Dim SentMantenimientoPrecio As New sentMantenimientoPrecio.sentMantenimientoPrecio
    Dim sentApoyoSocial As New SentApoyoSocial.ApoyoSocial
    ''' <summary>
    ''' True means the next VerificarDatos must reload dtCodigo. Eliminar and Cancelar set it back
    ''' to True so the donation list is refreshed after changes.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Color names picked by the user. ColorChanged sets them, and _Closing writes them back to the
    ''' XML settings file.
    ''' </summary>
    Dim color1, color2 As String
    ''' <summary>
    ''' TEXT_ANTERIOR is the amount captured right after a grid row is clicked. TEXT_ACTUAL follows
    ''' every change in TxtMoneda1.
    ''' </summary>
    Dim TEXT_ANTERIOR, TEXT_ACTUAL As String
    Dim anterior_prioridad, actual_prioridad As String
    ''' <summary>
    ''' dtCodigo is the donation list that the navigation buttons move through. dtDescripcion holds
    ''' the branch-line detail of the current donation. dt holds the voucher rows shown in dGPrecio,
    ''' and calcularTotales sums them.
    ''' </summary>
    Dim dtCodigo, dtDescripcion, dt As DataTable
    Dim condicion_guardar As Boolean
    ''' <summary>
    ''' lineavale is the 1-based LINEA of the grid row being edited, or 0 when none is.
    ''' calcularTotales excludes that line from its sum so the row's old amount is not counted
    ''' twice.
    ''' </summary>
    Dim estado_generacion, canDecimales, lineavale As Integer
    ''' <summary>
    ''' The CODVALE of the last clicked grid row, read from hidden column 12. EliminarPrecio uses it
    ''' to find and delete that voucher.
    ''' </summary>
    Dim codvaleDet As Long
    ''' <summary>
    ''' Result of the last calcularTotales call. GrabarPrecio stops when it is False.
    ''' </summary>
    Dim guardarvale As Boolean
    Dim listabase, porcentaje, redondeo As String
    Dim monto_modif As Decimal
    ''' <summary>
    ''' 0 while adding a new assignment, 1 after a grid row was clicked. In edit mode,
    ''' TextBox1_Validated and TextBox3_Validated only refresh the service barcode instead of
    ''' revalidating, and the duplicate-worker check in TxtMoneda1_KeyPress is skipped.
    ''' </summary>
    Dim modificar As Integer = 0
    ''' <summary>
    ''' InitializeComponent must run first because every later call touches controls.
    ''' Configuraciones loads the saved gradient colors before the form is first painted.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Principal.AsignarEventos(Me)
        Limpiar()
        Configuraciones()
    End Sub
#Region " Inicio "
    ''' <summary>
    ''' Repaints so the gradient uses the new colors. It also keeps the color names so _Closing can
    ''' store them under this form's keys.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left color to the
    ''' bottom-right color. Exceptions from building or drawing the brush are swallowed, and the
    ''' brush is disposed in Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim lgb As Brush
        Try
            lgb = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgb, Me.ClientRectangle)
        Catch ex As Exception

        Finally
            If Not lgb Is Nothing Then
                lgb.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient brush is built from ClientRectangle, so a resize needs a repaint to cover the
    ''' new area. DGStyle also rebuilds the grid's table style, and any error there is ignored.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Try

            DGStyle()

        Catch ex As Exception

        End Try

        Me.Refresh()


    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly and scans the children of
    ''' configuration/Usuario. The file and that path must exist, or loading throws inside the
    ''' constructor.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim s As String = Assembly.Location
        Dim StartupPath As String = s
        StartupPath = System.IO.Path.GetDirectoryName(s)
        Dim fl As New System.IO.FileInfo(StartupPath & "\ElriVo.xml")
        ' Create an instance of XmlDocument
        Dim xmld As New System.Xml.XmlDocument
        ' Load the XML file in to the XmlDocument
        xmld.Load(fl.FullName)
        Dim Nodo As System.Xml.XmlNode
        For Each Nodo In xmld("configuration")("Usuario")
            ' Only "add" entries carry settings. Keys are the form's Name plus Color1 or Color2; a
            ' form named CargaVale reads CargaValeColor1 and CargaValeColor2.
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes color1 and color2 into the same two keys and saves the file. After that it checks
    ''' whether the form may close.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim s As String = Assembly.Location
        Dim StartupPath As String = s
        StartupPath = System.IO.Path.GetDirectoryName(s)
        Dim fl As New System.IO.FileInfo(StartupPath & "\ElriVo.xml")
        ' Create an instance of XmlDocument
        Dim xmld As New System.Xml.XmlDocument
        ' Load the XML file in to the XmlDocument
        xmld.Load(fl.FullName)
        Dim Nodo As System.Xml.XmlNode
        For Each Nodo In xmld("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        ' The file is saved before the close check, so the colors are stored even when the close
        ' is then cancelled.
        xmld.Save(fl.FullName)
        ' While the form is in "&Aceptar" (adding) mode, closing is refused as long as TxtMoneda7,
        ' the amount still unassigned on the line, is above zero. cmdAgregar_Click enforces the
        ' same rule.
        If cmdAgregar.Text = "&Aceptar" Then
            If Val(TxtMoneda7.Text) > 0 Then
                e.Cancel = True
            End If
        End If


    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in texto. Esc (27) closes the form, which still passes
    ''' through the _Closing guard.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short
        key = Asc(e.KeyChar)

        If key = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Enables search and record navigation. cmdEliminar stays disabled here as well as in
    ''' DeshabilitarBotones.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub
    ''' <summary>
    ''' Locks search and navigation while an assignment session is open (cmdAgregar in
    ''' "&amp;Aceptar" mode or Grilla with no rows).
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False

    End Sub

    ''' <summary>
    ''' Reloads the donation list only when CargarDatos is set, so the navigation buttons can call
    ''' this every time without querying again. Users at level 1 get all donations of the company;
    ''' other users get only those of their branch. dtCodigo must already exist, which texto
    ''' guarantees by running first in _Load.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            If (funcion.nivelUsuario(Principal.UsuCodigo, Principal.EmpCodigo) = 1) Then
                dtCodigo = sentApoyoSocial.DsRecorrerCodigoProd(Principal.EmpCodigo)
            Else
                dtCodigo = sentApoyoSocial.DsRecorrerCodigoProdOper(Principal.EmpCodigo, Principal.SucCodigo)
            End If

            ' Copies the current donation into the controls and loads its detail and grid before
            ' the flag is cleared.
            AsignarDataBinds()
            CargarDatos = False
            TextBox3.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Clears the header fields and the grid and returns to add mode (modificar = 0). It runs in
    ''' the constructor before texto creates the tables, so it must not touch dtCodigo,
    ''' dtDescripcion or dt.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox3.Text = ""
        TxtMoneda1.Text = ""

        Label2.Text = ""
        Label13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label20.Text = ""

        modificar = 0

        dGPrecio.DataSource = Nothing
        dGPrecio.TableStyles.Clear()
    End Sub
    ''' <summary>
    ''' Creates the three DataTables that later methods clear and refill. It also sets captions,
    ''' where an asterisk marks a required field, and disables worker, dates and amount until
    ''' cmdAgregar opens a session.
    ''' </summary>
    Public Sub texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dt = New DataTable("RESULTADO")


        Label1.Text = "Servicio*"
        Label6.Text = "Sucursal*"
        Label7.Text = "Trabajadora Social*"
        Label14.Text = "Inicio Validez*"
        Label12.Text = "Fin Validez*"

        Label10.Text = "Monto Vale"
        Label19.Text = "Nro Donación*"
        Label21.Text = "Monto Disponible"
        Label22.Text = "Monto Utilizado"
        Label23.Text = "Monto Asignado"


        cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        cmdAgregar.Text = "&Agregar"

        TextBox6.Enabled = False
        Fecha1.Enabled = False
        Fecha2.Enabled = False
        TxtMoneda1.Enabled = False

        ' Label28 shows the logged-in branch, and its Tag keeps that branch code.
        Label28.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label28.Tag = SucCodigo

        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")
        Tool.SetToolTip(cmdGrilla, "Habilitar Carga")

        dGPrecio.CaptionText = "Precios"

        Label6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label13.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox5.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label28.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label28.ForeColor = Color.IndianRed

        ' Routes form key presses to Salir so Esc closes the form.
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' texto must come first: VerificarDatos clears dtCodigo, which texto creates.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        texto()
        HabilitarBotones()
        VerificarDatos()
        TextBox3.Focus()
    End Sub
#End Region
#Region "CABECERA"
#Region "PRINCIPAL"
    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub

    ''' <summary>
    ''' Each navigation handler moves the record and then HabilitarBotonesDet makes the branch and
    ''' worker fields editable again.
    ''' </summary>
    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
        HabilitarBotonesDet()
    End Sub

    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Starts a blank entry with navigation locked and focus on the search button.
    ''' </summary>
    Public Sub Nuevo()

        Try
            DeshabilitarBotones()
            Limpiar()

            cmdbuscar.Focus()
        Catch ex As Exception
            Call Mensaje("Ha ocurrido un error grave!!", Nothing)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Deletes every voucher assignment of the current donation, branch and service, identified by
    ''' TextBox3.Tag, TextBox5.Tag and TextBox1.Tag. On success it forces a fresh donation list and
    ''' reloads the grid.
    ''' </summary>
    Public Sub Eliminar()

        If MsgBox("¿Esta Seguro de Eliminar todas las Asignaciones de este Servicio? " & vbCrLf & Label2.Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Mantenimiento de Precio") = MsgBoxResult.Yes Then

            If sentApoyoSocial.EliminarTodoVale(Val(TextBox3.Tag), UsuCodigo, EmpCodigo, TextBox5.Tag, TextBox1.Tag) Then
                Limpiar()
                ' Setting CargarDatos first makes VerificarDatos query again instead of keeping
                ' the stale list.
                CargarDatos = True
                VerificarDatos()

                Call Mensaje("Registros Eliminados", Nothing)
                CargarGrilla()
                HabilitarBotonesDet()
                TextBox6.Focus()
            Else
                Call Mensaje("Registro no fue Eliminado", Nothing)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Unlocks the service field and reloads the donation list from scratch, which discards any
    ''' unsaved entry.
    ''' </summary>
    Public Sub Cancelar()

        TextBox1.ReadOnly = False
        HabilitarBotones()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
        HabilitarBotonesDet()
    End Sub
    ''' <summary>
    ''' BindingContext(dtCodigo) is the currency manager over the donation list. Moving its Position
    ''' changes the row that AsignarDataBinds reads next.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0

        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1

        AsignarDataBinds()

        HabilitarBotonesDet()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()


    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last row. On an empty list this is -1.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1

        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Opens the shared lookup over donations of the company that have not expired (FECHAVCTO later
    ''' than now). The choice comes back through the global Campo_* fields, and a key of 0 means
    ''' nothing was chosen.
    ''' </summary>
    Private Sub Buscar()
        MdBuscador.Buscar_Tabla("DONACION D", "(SELECT RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE) FROM PROVEEDOR P WHERE CODPROVEEDOR = D.CODPROVEEDOR)", "CODDONACION", "NUMDONACION", "Buscar DONACION", "D.FECHAVCTO > GETDATE() AND D.CODEMPRESA =", "", "", "CONVERT(VARCHAR, FECHAVCTO, 103)", "FECHAVENCIMIENTO", "CONVERT(VARCHAR, FECHAEMISION, 103)", "FECHAEMISION", "", "", "", "", "")
        If Not Campo_clave_tablas = 0 Then

            TextBox3.Tag = Campo_clave_tablas
            TextBox3.Text = Campo_numero_tablas
            Label20.Text = Campo_descripcion_tablas

            ' Loads the branch lines of the chosen donation. Branch and currency are then reset to
            ' the user's branch and to MONEDA1.
            AsignarDataBindsBuscar(Campo_clave_tablas)
            TextBox5.Tag = SucCodigo
            TextBox5.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)

            TextBox9.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)
            TextBox9.Text = MONEDA1
            Label4.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", MONEDA1, EmpCodigo)

            TextBox5.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Binds each control to a table, which copies the current row's value into it, and then clears
    ''' every binding. After that, edits in the controls no longer write back into dtCodigo or
    ''' dtDescripcion.
    ''' </summary>
    Private Sub AsignarDataBinds()

        TextBox3.DataBindings.Clear()
        Label20.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label13.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()

        Try
            ' Binding fails when dtCodigo lacks the CODDONACION column, for example before any
            ' load. The donation code then falls back to 0.
            TextBox3.DataBindings.Add(New Binding("Tag", dtCodigo, "CODDONACION"))
        Catch ex As Exception
            TextBox3.Tag = 0
        End Try
        TextBox3.Text = funcion.Descripcion_Tabla("NUMDONACION", "DONACION", "CODDONACION", TextBox3.Tag, EmpCodigo)
        Label20.Text = funcion.Descripcion_Tabla("(SELECT RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE) FROM PROVEEDOR P WHERE P.CODPROVEEDOR = D.CODPROVEEDOR)", "DONACION D", "D.CODDONACION", TextBox3.Tag, EmpCodigo)

        dtDescripcion.Rows.Clear()

        ' Reloads the branch lines of this donation, limited to the company and the current
        ' branch.
        dtDescripcion = sentApoyoSocial.DsRecorrerDescripcionSuc(Val(TextBox3.Tag), EmpCodigo, SucCodigo)

        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "LINEA"))
        ' The line number is also read straight from the first row. When there are no rows the
        ' error is swallowed and TextBox2.Tag keeps its previous value.
        Try
            TextBox2.Tag = dtDescripcion.Rows(0).Item("LINEA")
        Catch ex As Exception

        End Try

        Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "INICIOVALIDEZ"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FINVALIDEZ"))
        Dim lineanro As String = TextBox2.Tag

        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "MONTODISPONIBLE"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "MONTOASIGNADO"))
        TxtMoneda9.DataBindings.Add(New Binding("Text", dtDescripcion, "MONTOUTILIZADO"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "MONTO"))


        ' Reformats the four bound amounts (available, assigned, used, line total) through the
        ' currency textbox's TextoSQL.
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "SERVICIO"))
        ' Runs the service validation directly, with Nothing arguments, so Label2 and TextBox1.Tag
        ' match the bound barcode.
        TextBox1_Validated(Nothing, Nothing)

        Label2.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)

        ' A resolved service locks the field so it cannot change while the line's vouchers are
        ' edited.
        If TextBox1.Tag <> 0 Then
            TextBox1.ReadOnly = True
        End If
        TextBox3.DataBindings.Clear()
        Label20.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label13.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        ' With the header loaded, the grid is refreshed for this branch, donation and line, and
        ' the detail entry fields are cleared.
        CargarGrilla()

        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub
    ''' <summary>
    ''' Same load as AsignarDataBinds but keyed by a given donation code instead of the dtCodigo
    ''' position. It checks the row count before reading LINEA, and it locks the service when its
    ''' text is not empty rather than when its Tag is nonzero.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)
        TextBox3.DataBindings.Clear()
        Label20.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label13.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()

        dtDescripcion.Rows.Clear()

        dtDescripcion = sentApoyoSocial.DsRecorrerDescripcionSuc(parametro_busqueda, EmpCodigo, SucCodigo)

        TextBox5.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "LINEA"))

        If dtDescripcion.Rows.Count > 0 Then
            TextBox2.Tag = dtDescripcion.Rows(0).Item("LINEA")
        End If

        Label13.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "INICIOVALIDEZ"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FINVALIDEZ"))

        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "MONTODISPONIBLE"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "MONTOASIGNADO"))
        TxtMoneda9.DataBindings.Add(New Binding("Text", dtDescripcion, "MONTOUTILIZADO"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "MONTO"))


        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "SERVICIO"))
        TextBox1_Validated(Nothing, Nothing)

        Label2.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)
        If TextBox1.Text <> "" Then
            TextBox1.ReadOnly = True
        End If

        TextBox3.DataBindings.Clear()
        Label20.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label13.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda9.DataBindings.Clear()
        TxtMoneda10.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        CargarGrilla()

        LimpiarDetPrecio()
        HabilitarBotonesDet()
    End Sub

#End Region

    ''' <summary>
    ''' Characters not found in StringCadena become key 0 and are swallowed at the end, so Enter
    ''' (13) and * (42) only act when StringCadena contains them. Enter moves on, and * opens a
    ''' product lookup with a fixed family filter unless the field is read-only.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        End If
        If key = 13 Then
            TextBox6.Focus()
        End If
        If key = 42 And TextBox1.ReadOnly = False Then
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "CODFAMILIA = 8 AND CODEMPRESA =", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")

            ' A zero key means the lookup was closed without a choice, so the current value stays.
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' * lists the branch lines of the current donation: every line for level-1 users, otherwise
    ''' only lines of the user's branch. The donation code is concatenated into the filter text.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        End If
        If key = 13 Then
            TextBox1.Focus()
        End If
        If key = 42 And TextBox5.ReadOnly = False Then
            If (funcion.nivelUsuario(Principal.UsuCodigo, Principal.EmpCodigo) = 1) Then
                MdBuscador.Buscar_Tabla("SUCURSAL S INNER JOIN DONACIONDETALLE DD ON S.CODSUCURSAL = DD.CODSUCURSAL ", "ISNULL(RTRIM(S.DESSUCURSAL) + ' - ' + (SELECT RTRIM(CODIGOBARRA) + ' ' + RTRIM(P.DESPRODUCTO) FROM PRODUCTOS P WHERE P.CODPRODUCTO = DD.CODPRODUCTO),RTRIM(S.DESSUCURSAL))", "DD.CODSUCURSAL", "RTRIM(S.NUMSUCURSAL)", "Sucursal", "DD.CODDONACION = " & TextBox3.Tag & " AND CODEMPRESA =", "", "", "DD.MONTODISPONIBLE", "Disponible", "DD.MONTOASIGNADO", "Asignado", "DD.MONTOUTILIZADO", "Utilizado", "DD.LINEANUMERO", "Linea", "")
            Else
                MdBuscador.Buscar_Tabla("SUCURSAL S INNER JOIN DONACIONDETALLE DD ON S.CODSUCURSAL = DD.CODSUCURSAL ", "ISNULL(RTRIM(S.DESSUCURSAL) + ' - ' + (SELECT RTRIM(CODIGOBARRA) + ' ' + RTRIM(P.DESPRODUCTO) FROM PRODUCTOS P WHERE P.CODPRODUCTO = DD.CODPRODUCTO),RTRIM(S.DESSUCURSAL))", "DD.CODSUCURSAL", "RTRIM(S.NUMSUCURSAL)", "Sucursal", "S.CODSUCURSAL = " & SucCodigo & " AND DD.CODDONACION = " & TextBox3.Tag & " AND CODEMPRESA =", "", "", "DD.MONTODISPONIBLE", "Disponible", "DD.MONTOASIGNADO", "Asignado", "DD.MONTOUTILIZADO", "Utilizado", "DD.LINEANUMERO", "Linea", "")
            End If

            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
                ' The lookup's fourth extra column is DD.LINEANUMERO, so Campo4_clave carries the
                ' donation line that later queries use through TextBox2.Tag.
                TextBox2.Tag = Campo4_clave
                TextBox1.Focus()
            End If

            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Worker lookup is limited to vendors flagged ESAPOYO = 1. The same character filter and Enter
    ''' handling apply.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        End If
        If key = 13 Then
            TxtMoneda1.Focus()
        End If
        If key = 42 And TextBox6.ReadOnly = False Then

            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Listas de Vendedores", "ESAPOYO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Priority lookup. Unlike the other fields it has no read-only check, so * always opens it.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        End If
        If key = 13 Then
            TxtMoneda1.Focus()
        End If
        If key = 42 Then

            MdBuscador.Buscar_Tabla("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Prioridad de Precios", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Currency lookup. HabilitarBotonesDet and NuevoPrecio keep this field read-only, so *
    ''' normally does nothing here.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        End If
        If key = 13 Then
            TextBox7.Focus()
        End If
        If key = 42 And TextBox9.ReadOnly = False Then

            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas

            End If
            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter saves the assignment. In add mode it first looks in VALESUCURSAL for a voucher with
    ''' the same donation, product, branch and worker, and stops if one exists. In edit mode that
    ''' row already exists, so the check is skipped. Saving through cmdGrabarPre skips this check,
    ''' and GrabarPrecio then updates the existing row instead.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then

                If modificar = 0 Then
                    If funcion.Validar_Tabla_Sin_Empresa("CODVALE", "VALESUCURSAL", "CODDONACION = " & TextBox3.Tag & " AND CODPRODUCTO = " & TextBox1.Tag & " AND CODSUCURSAL = " & TextBox5.Tag & " AND CODVENDEDOR ", TextBox6.Tag) <> 0 Then
                        Call Mensaje("Este vendedor ya esta cargado", Nothing)
                        Exit Sub
                    End If
                End If
                GrabarPrecio()
                TextBox6.Focus()


            End If

        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The KeyDown handlers chain the fields for Up/Down arrows. Together they run donation,
    ''' branch, service, worker, start date, end date, amount, search button.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()

        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                cmdbuscar.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Also called directly with Nothing arguments. In add mode the shared validation resolves the
    ''' typed barcode into TextBox1.Tag and Label2 and returns a message for Mensaje. In edit mode
    ''' the barcode is rebuilt from the Tag so it matches the clicked row.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        If modificar = 0 Then
            Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAgregar, Me.TextBox1, Me.Label2, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), Nothing)
        Else
            TextBox1.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox1.Tag), EmpCodigo)
        End If

    End Sub

    ''' <summary>
    ''' After the branch is validated, a known donation line (TextBox2.Tag &gt; 0) reloads its four
    ''' amounts from DONACIONDETALLE and locks the validity dates.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAgregar, Me.TextBox5, Me.Label13, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), Nothing)
        If TextBox2.Tag > 0 Then


            TxtMoneda7.Text = funcion.Validar_Tabla_Sin_Empresa("MONTODISPONIBLE", "DONACIONDETALLE", "CODDONACION = " & TextBox3.Tag & " AND LINEANUMERO", TextBox2.Tag)
            TxtMoneda8.Text = funcion.Validar_Tabla_Sin_Empresa("MONTOASIGNADO", "DONACIONDETALLE", "CODDONACION = " & TextBox3.Tag & " AND LINEANUMERO", TextBox2.Tag)
            TxtMoneda9.Text = funcion.Validar_Tabla_Sin_Empresa("MONTOUTILIZADO", "DONACIONDETALLE", "CODDONACION = " & TextBox3.Tag & " AND LINEANUMERO", TextBox2.Tag)
            TxtMoneda10.Text = funcion.Validar_Tabla_Sin_Empresa("MONTO", "DONACIONDETALLE", "CODDONACION = " & TextBox3.Tag & " AND LINEANUMERO", TextBox2.Tag)
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
            TxtMoneda8.TextoSQL(TxtMoneda8.Text)
            TxtMoneda9.TextoSQL(TxtMoneda9.Text)
            TxtMoneda10.TextoSQL(TxtMoneda10.Text)
            Fecha1.ReadOnly = True
            Fecha2.ReadOnly = True
        End If
        ' The code treats "0" as a line without a fixed product. The service is then cleared and
        ' left editable. Otherwise the line's product is shown and the field locked.
        Dim codproducto As String = funcion.Validar_Tabla_Sin_Empresa("CODPRODUCTO", "DONACIONDETALLE", "CODDONACION = " & TextBox3.Tag & "AND LINEANUMERO", TextBox2.Tag)
        If codproducto = "0" Then
            TextBox1.ReadOnly = False
            TextBox1.Text = ""
            Label2.Text = ""
            TextBox1.Focus()
            CargarGrilla()
            TextBox1.Focus()
        Else
            TextBox1.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", codproducto, EmpCodigo)
            TextBox1_Validated(Nothing, Nothing)
            CargarGrilla()
            TextBox1.ReadOnly = True
            TextBox1.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Validates the worker number and fills Label3 through the shared validation.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAgregar, Me.TextBox6, Me.Label3, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), Nothing)
        If TextBox6.Tag > 0 Then

        End If

    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAgregar, Me.TextBox7, Me.Label5, "CODPRIORIDAD", "PRECIOPRIORIDAD", "DESPRIORIDAD", "NUMPRIORIDAD", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' After the currency resolves, DecimalMoneda sets how many decimals TxtMoneda1 accepts.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAgregar, Me.TextBox9, Me.Label4, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        DecimalMoneda()

    End Sub
    ''' <summary>
    ''' Loads the vouchers of the current branch, donation and line into dt. The grid is shown only
    ''' when it is visible and a branch is set, and an empty result clears it.
    ''' </summary>
    Private Sub CargarGrilla()

        dt = sentApoyoSocial.CargarValeDetalle(Val(TextBox5.Tag), Val(TextBox3.Tag), Val(TextBox2.Tag), EmpCodigo)
        Dim i As Integer
        For i = 0 To dt.Rows.Count - 1
            ' cmdGrilla is enabled only when at least one row came back.
            cmdGrilla.Enabled = True

            ' LINEA is renumbered 1..n in the returned order, and lineavale and calcularTotales
            ' compare against these numbers. Amounts are rounded to whole units with Math.Round,
            ' which rounds halves to even: 2.5 becomes 2 and 3.5 becomes 4.
            dt.Rows(i).Item("LINEA") = i + 1
            dt.Rows(i).Item("MONTO") = Math.Round(CDec(dt.Rows(i).Item("MONTO")), 0)
            dt.Rows(i).Item("TOTALDISPONIBLE") = Math.Round(CDec(dt.Rows(i).Item("TOTALDISPONIBLE")), 0)
            dt.Rows(i).Item("TOTALUTILIZADO") = Math.Round(CDec(dt.Rows(i).Item("TOTALUTILIZADO")), 0)
            dt.Rows(i).Item("TOTALASIGNADO") = Math.Round(CDec(dt.Rows(i).Item("TOTALASIGNADO")), 0)
        Next

        If dGPrecio.Visible And TextBox5.Text <> "" Then
            If Not dt.Rows.Count = 0 Then
                DGStyle()
                dGPrecio.DataSource = dt

                ' Selects the last row so the newest voucher is current.
                Dim fila As Integer = dt.Rows.Count - 1
                Dim dc As New DataGridCell(fila, 0)
                dGPrecio.CurrentCell = dc
            Else
                dGPrecio.TableStyles.Clear()
                dGPrecio.DataSource = Nothing
            End If

        End If
        TextBox6.Focus()
    End Sub

    ''' <summary>
    ''' With rows present it clears the entry fields for another voucher. With none it opens entry
    ''' mode: navigation off, worker and amount enabled.
    ''' </summary>
    Public Sub Grilla()
        If dt.Rows.Count > 0 Then
            TextBox6.Text = ""
            Fecha1.Text = ""
            Fecha2.Text = ""
            TxtMoneda1.Text = ""
            TxtMoneda4.Text = ""
            TxtMoneda5.Text = ""
            TxtMoneda6.Text = ""
        Else
            DeshabilitarBotones()
            cmdGrilla.Enabled = True
            TextBox6.Enabled = True
            TxtMoneda1.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The order of columns added here fixes the indexes that dGPrecio_MouseUp reads: 0 LINEA, 1
    ''' CODVENDEDOR, 3 DESSUCURSAL, 4 CODPRODUCTO, 6 MONTO, 7 TOTALDISPONIBLE, 8 TOTALASIGNADO, 9
    ''' TOTALUTILIZADO, 10 and 11 validity dates, 12 CODVALE. Reordering or inserting a column
    ''' shifts those reads.
    ''' </summary>
    Private Sub DGStyle()


        Dim myGridTableStyle As New DataGridTableStyle()

        ' The DataGrid applies a table style only to a table whose name matches MappingName, so dt
        ' must be named RESULTADO for these columns to show.
        myGridTableStyle.MappingName = "RESULTADO"
        myGridTableStyle.AlternatingBackColor = Color.LightGray

        Dim Col As DataGridTextBoxColumn

        Col = New DataGridTextBoxColumn()
        Col.MappingName = "LINEA"
        Col.HeaderText = "Linea"
        Col.Width = 50
        myGridTableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn()
        Col.MappingName = "CODVENDEDOR"
        Col.HeaderText = "COD"
        ' Width 0 hides key columns that MouseUp still needs to read.
        Col.Width = 0
        myGridTableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn()
        Col.MappingName = "VENDEDOR"
        Col.HeaderText = "T. Social"
        Col.Width = 150
        myGridTableStyle.GridColumnStyles.Add(Col)

        'Aqui va mostrarse la sucursal
        Col = New DataGridTextBoxColumn()
        Col.MappingName = "DESSUCURSAL"
        Col.HeaderText = "Sucursal"
        Col.Width = 150
        myGridTableStyle.GridColumnStyles.Add(Col)


        Col = New DataGridTextBoxColumn()
        Col.MappingName = "CODPRODUCTO"
        Col.HeaderText = "Servicio"
        Col.Width = 0
        myGridTableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn()
        Col.MappingName = "DESPRODUCTO"
        Col.HeaderText = "Servicio"
        Col.Width = 150
        myGridTableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn()
        Col.MappingName = "MONTO"
        Col.HeaderText = "TOTAL"
        Col.Width = 100
        myGridTableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn()
        Col.MappingName = "TOTALDISPONIBLE"
        Col.HeaderText = "Total Disp."
        Col.Width = 100
        myGridTableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn()
        Col.MappingName = "TOTALASIGNADO"
        Col.HeaderText = "Total Asig."
        Col.Width = 100
        myGridTableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn()
        Col.MappingName = "TOTALUTILIZADO"
        Col.HeaderText = "Total Util."
        Col.Width = 100
        myGridTableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn()
        Col.MappingName = "INICIOVAL"
        Col.HeaderText = "Incio Validez"
        Col.Width = 100
        myGridTableStyle.GridColumnStyles.Add(Col)
        Col = New DataGridTextBoxColumn()
        Col.MappingName = "FINVAL"
        Col.HeaderText = "Fin Validez"
        Col.Width = 100
        myGridTableStyle.GridColumnStyles.Add(Col)

        Col = New DataGridTextBoxColumn()
        Col.MappingName = "CODVALE"
        Col.HeaderText = ""
        Col.Width = 0
        myGridTableStyle.GridColumnStyles.Add(Col)

        myGridTableStyle.SelectionBackColor = Color.PaleGreen

        dGPrecio.TableStyles.Clear()
        dGPrecio.TableStyles.Add(myGridTableStyle)
        dGPrecio.ReadOnly = True
        dGPrecio.CaptionText = "Carga de Vales"

    End Sub

    ''' <summary>
    ''' Loads the clicked voucher into the entry fields for editing. modificar is reset first, so a
    ''' failure before the end leaves the form in add mode.
    ''' </summary>
    Private Sub dGPrecio_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGPrecio.MouseUp
        Try
            modificar = 0


            Dim dg As DataGrid = CType(sender, DataGrid)
            Dim HTI As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)

            ' Clicks on headers or empty space give row -1 and are ignored. Finally still moves
            ' focus, but the saved values below are not updated.
            If HTI.Row = -1 Then
                Exit Sub
            End If


            ' lineavale takes the row's LINEA, so calcularTotales leaves this row out of the other
            ' rows' sum.
            lineavale = dGPrecio.Item(HTI.Row, 0)
            TextBox6.Tag = dGPrecio.Item(HTI.Row, 1)
            TextBox9.Text = dGPrecio.Item(HTI.Row, 3)
            TextBox1.Tag = dGPrecio.Item(HTI.Row, 4)
            Fecha1.Text = dGPrecio.Item(HTI.Row, 10)
            Fecha2.Text = dGPrecio.Item(HTI.Row, 11)
            codvaleDet = dGPrecio.Item(HTI.Row, 12)

            TextBox1.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", TextBox1.Tag, EmpCodigo)
            Label2.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox1.Text, EmpCodigo)
            TextBox6.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox6.Tag, EmpCodigo)
            Label3.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox6.Text, EmpCodigo)

            ' The branch code is resolved again from the branch number already in TextBox5.
            TextBox5.Tag = funcion.Validar_Tabla("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox5.Text, EmpCodigo)
            Label13.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", TextBox5.Tag, EmpCodigo)

            ' Set before the amounts are written, so validation triggered by later focus changes
            ' runs in edit mode.
            modificar = 1

            DecimalMoneda()

            ' TxtMoneda1 gets MONTO, TxtMoneda4 gets TOTALDISPONIBLE, TxtMoneda5 gets
            ' TOTALUTILIZADO and TxtMoneda6 gets TOTALASIGNADO from the clicked row.
            TxtMoneda1.TextoSQL(CDec(dGPrecio.Item(HTI.Row, 6)))
            monto_modif = dGPrecio.Item(HTI.Row, 6)


            TxtMoneda4.TextoSQL(CDec(dGPrecio.Item(HTI.Row, 7)))
            TxtMoneda5.TextoSQL(CDec(dGPrecio.Item(HTI.Row, 9)))
            TxtMoneda6.TextoSQL(CDec(dGPrecio.Item(HTI.Row, 8)))

            dGPrecio.Select(HTI.Row)
            cmdSiguiente.Enabled = True
            TextBox5.ReadOnly = False
            TextBox9.ReadOnly = True

        Catch ex As Exception
            ' Errors are shown in full in a message box, and Finally still focuses the amount
            ' field.
            MsgBox(ex.ToString)
        Finally
            TxtMoneda1.Focus()
        End Try
        TEXT_ANTERIOR = TxtMoneda1.Text
        anterior_prioridad = TextBox7.Text
    End Sub

    ''' <summary>
    ''' Saves the current worker voucher. calcularTotales runs first and can veto the save. Then
    ''' branch, worker and amount are required, in that order, each failure focusing its field.
    ''' </summary>
    Public Sub GrabarPrecio()
        calcularTotales()
        If guardarvale = False Then
            Exit Sub
        End If
        If TextBox5.Text.Trim = "" Then
            Mensaje("Ingrese una Sucursal", Nothing)
            TextBox5.Focus()
        Else
            If TextBox6.Text.Trim = "" Then
                Mensaje("Ingrese un Trabajador Social", Nothing)
                TextBox6.Focus()
            Else
                If TxtMoneda1.Text = "" Then
                    Mensaje("Ingrese un Monto", Nothing)
                    TxtMoneda1.Focus()
                Else
                    ' Whether a voucher already exists for this product, branch, company, donation
                    ' and worker decides between update and insert, independent of modificar.
                    If sentApoyoSocial.ExisteDetalleVale(Val(TextBox1.Tag), TextBox5.Tag, EmpCodigo, Val(TextBox3.Tag), Val(TextBox6.Tag)) Then
                        TxtMoneda1.Enabled = True

                        ' Amount fields go as TxtMonedaBase, the unformatted value, while
                        ' TxtMoneda4, 7 and 8 go as their displayed text.
                        If sentApoyoSocial.ModificarVale(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox3.Tag), Val(TextBox5.Tag), TxtMoneda1.TxtMonedaBase, TxtMoneda4.Text, TxtMoneda5.TxtMonedaBase, Fecha1.FechaCadena, Fecha2.FechaCadena, UsuCodigo, EmpCodigo, TextBox2.Tag, TxtMoneda7.Text, TxtMoneda8.Text) Then
                            Call Mensaje("Se ha modificado correctamente el Precio", Nothing)
                            CargarGrilla()
                            NuevoPrecio()
                            HabilitarBotones()
                            HabilitarBotonesDet()
                            cmdGrilla.Enabled = True
                        Else
                            Call Mensaje("El Precio no se modifico", Nothing)
                        End If
                    Else
                        ' On insert the line number is passed as well. Either path reloads the
                        ' grid and returns to add mode through NuevoPrecio.
                        estado_generacion = 0
                        If sentApoyoSocial.InsertarVale(Val(TextBox1.Tag), Val(TextBox6.Tag), Val(TextBox3.Tag), TextBox5.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda4.Text, TxtMoneda5.TxtMonedaBase, Fecha1.FechaCadena, Fecha2.FechaCadena, UsuCodigo, EmpCodigo, TxtMoneda6.Text, TxtMoneda7.Text, TxtMoneda8.Text, TextBox2.Tag) Then
                            Call Mensaje("Se ha guardado correctamente el Precio", Nothing)
                            CargarGrilla()
                            NuevoPrecio()
                            HabilitarBotones()
                            cmdGrilla.Enabled = True
                        Else
                            Call Mensaje("El Precio no se ha guardado", Nothing)
                        End If

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears only the detail entry fields. Donation, branch and service stay.
    ''' </summary>
    Public Sub LimpiarDetPrecio()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""

        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""


    End Sub
    ''' <summary>
    ''' Returns to add mode. lineavale = 0 makes calcularTotales sum every grid row, since LINEA
    ''' starts at 1.
    ''' </summary>
    Public Sub NuevoPrecio()
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox9.ReadOnly = True
        modificar = 0
        LimpiarDetPrecio()
        TextBox5.Focus()
        lineavale = 0
    End Sub
    ''' <summary>
    ''' Deletes the selected voucher after confirmation. A selection is required, and deletion is
    ''' refused when the voucher shows any used amount (TxtMoneda5) or any amount passed on by the
    ''' worker (TxtMoneda6).
    ''' </summary>
    Public Sub EliminarPrecio()
        Dim lineaanro As String
        If MsgBox("¿Esta Seguro de Eliminar la Asignacion? " & Label2.Text & " de la trabajadora " & Label3.Text, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Asignacion de Vales") = MsgBoxResult.Yes Then

            If TxtMoneda1.Text = "" Then
                Mensaje("No ha elegido un Vale a eliminar", Nothing)
                Exit Sub
            End If

            If TextBox1.Text = "" Then
                Mensaje("No ha seleccionado un Vale", Nothing)
                Exit Sub
            End If


            If Val(TxtMoneda5.TxtMonedaBase) > 0 Then
                Mensaje("El Vale asignado seleccionado tiene monto Utilizado por Caja", Nothing)
                Exit Sub
            End If

            If Val(TxtMoneda6.TxtMonedaBase) > 0 Then
                Mensaje("El Vale asignado seleccionado tiene monto Asignado por una Trabajadora Social", Nothing)
                Exit Sub
            End If

            ' The donation line of the voucher is read back from VALESUCURSAL using codvaleDet,
            ' the hidden CODVALE of the clicked row.
            lineaanro = funcion.Validar_Tabla_Sin_Empresa("LINEADONACION", "VALESUCURSAL", "CODVALE", codvaleDet)

            If sentApoyoSocial.EliminarAsignacion(Val(TextBox1.Tag), Val(TextBox5.Tag), codvaleDet, TxtMoneda1.TxtMonedaBase, UsuCodigo, EmpCodigo, lineaanro, TextBox3.Tag) Then
                Mensaje("El Vale se ha eliminado", Nothing)
                CargarGrilla()
                NuevoPrecio()

            Else
                Mensaje("El Vale no se ha eliminado", Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' A currency whose DECIMALES is "0" gets whole amounts. Any other value uses the global
    ''' CANDECIMALESIMPORTE. An empty currency Tag is passed as 0 through Val.
    ''' </summary>
    Public Sub DecimalMoneda()

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Val(TextBox9.Tag), EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda1.TxtMonedaDecimales = canDecimales

    End Sub

    ''' <summary>
    ''' The detail buttons delegate to Grilla, NuevoPrecio, GrabarPrecio and EliminarPrecio.
    ''' </summary>
    Private Sub cmdGrilla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoPre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevoPre.Click
        NuevoPrecio()
    End Sub

    Private Sub cmdGrabarPre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabarPre.Click
        GrabarPrecio()
    End Sub
    Private Sub cmdEliminarPre_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminarPre.Click
        EliminarPrecio()
    End Sub
    ''' <summary>
    ''' Reopens branch and worker for entry. Currency stays read-only, so it only changes through
    ''' Buscar or grid selection.
    ''' </summary>
    Private Sub HabilitarBotonesDet()
        TextBox5.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox9.ReadOnly = True
        TxtMoneda2.ReadOnly = False
        TxtMoneda3.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Tracks the latest amount text next to TEXT_ANTERIOR, which was captured at grid selection.
    ''' </summary>
    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged
        TEXT_ACTUAL = TxtMoneda1.Text
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        actual_prioridad = TextBox7.Text
    End Sub

    Private Sub dGPrecio_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGPrecio.Navigate

    End Sub
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

#End Region

#Region " Tabcompras "
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
    End Sub
    ''' <summary>
    ''' * opens the same donation lookup as Buscar but only fills number, code and supplier. The
    ''' details load later in TextBox3_Validated when focus leaves.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        End If
        If key = 13 Then
            TextBox5.Focus()
        End If
        If key = 42 Then
            MdBuscador.Buscar_Tabla("DONACION D", "(SELECT RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE) FROM PROVEEDOR P WHERE CODPROVEEDOR = D.CODPROVEEDOR)", "CODDONACION", "NUMDONACION", "Buscar DONACION", "D.FECHAVCTO > GETDATE() AND D.CODEMPRESA =", "", "", "CONVERT(VARCHAR, FECHAVCTO, 103)", "FECHAVENCIMIENTO", "CONVERT(VARCHAR, FECHAEMISION, 103)", "FECHAEMISION", "", "", "", "", "")

            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' In add mode it resolves the donation number to its code and reloads lines and grid through
    ''' AsignarDataBindsBuscar. The supplier label shows only the surname here, while Buscar and
    ''' AsignarDataBinds show surname and name. In edit mode only the service barcode is refreshed.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If modificar = 0 Then
            Call Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdAgregar, Me.TextBox3, Me.Label20, "CODDONACION", "DONACION", "NUMDONACION", "NUMDONACION", EmpCodigo), Nothing)
            TextBox3.Tag = funcion.Validar_Tabla("CODDONACION", "DONACION", "NUMDONACION", TextBox3.Text, EmpCodigo)
            Label20.Text = funcion.Descripcion_Tabla("(SELECT P.APELLIDO FROM PROVEEDOR P WHERE P.CODPROVEEDOR = D.CODPROVEEDOR)", "DONACION D", "D.CODDONACION", TextBox3.Tag, EmpCodigo)
            AsignarDataBindsBuscar(TextBox3.Tag)
            TextBox5.Focus()
        Else
            TextBox1.Text = funcion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox1.Tag), EmpCodigo)
        End If

    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub
    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub
    ''' <summary>
    ''' Date fields use the same character filter. Enter moves to the next date, then to the amount.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                Fecha2.Focus()
            End If
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then
                TxtMoneda1.Focus()
            End If
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Filters characters only. Enter does nothing in this field.
    ''' </summary>
    Private Sub TxtMoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then

            End If
        End If

        If key = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Returns the fallback for both Nothing and DBNull. DataTable.Compute of SUM over no matching
    ''' rows returns DBNull, so isNull(..., 0) turns it into 0.
    ''' </summary>
    Public Function isNull(ByVal value As Object, ByVal return_value As Object) As Object
        If value Is Nothing Then
            Return return_value
        ElseIf IsDBNull(value) Then
            Return return_value
        Else
            Return value
        End If
    End Function
    ''' <summary>
    ''' Checks a new or edited voucher amount against the donation line's total and updates the
    ''' derived totals. totalmonto is the line total (TxtMoneda10), totalasignado is the sum of
    ''' MONTO over the other grid rows, totaldisponible is the entered amount and montoasignado is
    ''' what the worker already passed on (TxtMoneda6). The grid amounts were rounded in
    ''' CargarGrilla, so the sum uses whole values.
    ''' </summary>
    Private Sub calcularTotales()
        ' calcula el total asignado
        Dim totalmonto As Decimal = CDec(TxtMoneda10.TxtMonedaBase)
        ' calcula la sumatoria de asignado
        Dim totalasignado As Decimal = isNull(dt.Compute("SUM(MONTO)", "LINEA <> " & lineavale), 0)
        'Calcula los totales
        Dim totaldisponible As Decimal = CDec(TxtMoneda1.TxtMonedaBase)
        Dim montoasignado As Decimal = Val(TxtMoneda6.TxtMonedaBase)
        ' Rejects when other rows plus the new amount exceed the line total. With a total of 1000
        ' and other rows of 600, an amount of 500 gives 1000 - 1100 = -100 and is refused, while
        ' 400 gives 0 and passes.
        If totalmonto - (totalasignado + totaldisponible) < 0 Then
            Mensaje("El monto supera al total asignado a esta sucursal", Nothing)
            TxtMoneda1.Focus()
            guardarvale = False

            Exit Sub
        Else
            ' An amount below what the worker has already passed on is refused, unless that amount
            ' is 0. For example, 250 is refused when 300 was already passed on.
            If totaldisponible < montoasignado Then

                If montoasignado <> 0 Then
                    Mensaje("El monto es menor al total disponible para esta Trabajadora Social", Nothing)
                    TxtMoneda1.Focus()
                    guardarvale = False

                    Exit Sub
                End If
            Else
                ' no puede exceder el maximo otorgado
                If CDbl(totalasignado) > Val(TxtMoneda10.TxtMonedaBase) Then

                    Mensaje("El monto supera al total asignado a esta sucursal", Nothing)
                    TxtMoneda1.Focus()
                    guardarvale = False

                    Exit Sub
                End If
            End If
            ' On success, with total 1000, others 600, amount 400 and passed on 100: TxtMoneda4 =
            ' 300 (left to the worker), TxtMoneda7 = 0 (left on the line), TxtMoneda8 = 1000
            ' (assigned on the line).
            TxtMoneda4.TextoSQL(totaldisponible - montoasignado)
            TxtMoneda7.TextoSQL(totalmonto - (totalasignado + totaldisponible))
            TxtMoneda8.TextoSQL(totalasignado + totaldisponible)
            guardarvale = True

        End If
    End Sub

    Private Sub TxtMoneda5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.TextChanged

    End Sub

    Private Sub TxtMoneda5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.Validated

    End Sub
    ''' <summary>
    ''' Variant of the total check that works from the displayed line totals. In edit mode it first
    ''' adds back the old amount of the row being edited. It scans dt for the position matching
    ''' lineavale; only one index can match, so b is still 0 then and a ends as that row's MONTO.
    ''' </summary>
    Public Function TotalAsignadoValido() As Boolean
        Dim totalasignado As Decimal
        Dim totaldisponible As Decimal
        Dim j As Integer
        Dim a, b, c As Decimal
        a = 0
        b = 0
        c = 0
        ' recorre el datagrid
        If dt.Rows.Count > 0 Then
            For j = 0 To dt.Rows.Count - 1

                ' Si la linea existe en dt
                If lineavale = j + 1 Then
                    'calcula el total
                    a = b + dt.Rows(j).Item("MONTO")
                    b = b + dt.Rows(j).Item("TOTALASIGNADO")
                    c = c + dt.Rows(j).Item("TOTALDISPONIBLE")
                End If
            Next
        End If

        Dim totaldetallesuc As Decimal = Val(TxtMoneda7.TxtMonedaBase)
        Dim totaldetallesucasignados As Decimal = Val(TxtMoneda8.TxtMonedaBase)
        Dim totaldetallesucdisponibles As Decimal = Val(TxtMoneda1.TxtMonedaBase)
        Dim totalcajadisponible As Decimal = Val(TxtMoneda4.TxtMonedaBase)
        Dim totalasignadoservicio As Decimal = Val(TxtMoneda6.TxtMonedaBase)
        Dim montonuevo As Decimal = Val(TxtMoneda5.TxtMonedaBase)
        ' In add mode the new amount is added to assigned and taken from available. In edit mode,
        ' with assigned 1000, old amount a = 400 and new 300, assigned becomes 1000 - 400 + 300 =
        ' 900. Available 0 becomes 0 - 300 + 400 = 100.
        If modificar = 0 Then
            totalasignado = totaldetallesucasignados + totaldetallesucdisponibles
            totaldisponible = totaldetallesuc - totaldetallesucdisponibles
            totalcajadisponible = totaldetallesucdisponibles
        Else
            totalasignado = totaldetallesucasignados - a + totaldetallesucdisponibles
            totaldisponible = totaldetallesuc - totaldetallesucdisponibles + a
            totalcajadisponible = totaldetallesucdisponibles - totalasignadoservicio
        End If

        ' When the line is already over-assigned, either the worker's passed-on amount blocks a
        ' smaller voucher, or the assigned total must not exceed the line total.
        If totaldetallesucasignados > totaldetallesuc Then
            If totaldetallesucdisponibles < totalasignadoservicio Then
                If totalasignadoservicio <> 0 Then

                    Mensaje("El monto supera al total asignado a esta sucursal", Nothing)
                    TxtMoneda1.Focus()

                    Return False

                End If
            Else
                ' no puede exceder el maximo otorgado
                If CDbl(totaldetallesucasignados) > Val(TxtMoneda10.TxtMonedaBase) Then

                    Mensaje("El monto supera al total asignado a esta sucursal", Nothing)
                    TxtMoneda1.Focus()

                    Return False

                End If

            End If
        Else
            ' Otherwise the same two limits apply, using the recomputed totalasignado.
            If totaldetallesucdisponibles < totalasignadoservicio Then
                If totalasignadoservicio <> 0 Then
                    Mensaje("El monto es menor al total disponible para esta Trabajadora Social", Nothing)
                    TxtMoneda1.Focus()
                    Return False
                End If
            Else
                ' no puede exceder el maximo otorgado
                If CDbl(totalasignado) > Val(TxtMoneda10.TxtMonedaBase) Then
                    Mensaje("El monto supera al total asignado a esta sucursal", Nothing)
                    TxtMoneda1.Focus()
                    Return False

                End If

            End If

        End If

        ' Writes the derived totals back only when all checks pass, then reports success.
        TxtMoneda4.TextoSQL(totalcajadisponible)
        TxtMoneda7.TextoSQL(totaldisponible)
        TxtMoneda8.TextoSQL(totalasignado)
        Return True
    End Function
    ''' <summary>
    ''' Normalises the amount on leaving the field. Non-numeric text becomes 0, and numeric text is
    ''' reformatted through TextoSQL.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If IsNumeric(TxtMoneda1.Text) = True Then
            TxtMoneda1.TextoSQL(CDec(TxtMoneda1.Text))
        Else
            TxtMoneda1.TextoSQL(0)
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Toggles the assignment session. "&amp;Agregar" opens worker and amount entry and locks
    ''' navigation. "&amp;Aceptar" closes it only when nothing is left on the line (TxtMoneda7) and
    ''' the donation's DONACIONDETALLE rows for this branch have no MONTODISPONIBLE left.
    ''' </summary>
    Private Sub cmdAgregar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAgregar.Click
        If cmdAgregar.Text = "&Agregar" Then
            cmdAgregar.Text = "&Aceptar"
            TextBox6.Enabled = True
            TxtMoneda1.Enabled = True
            DeshabilitarBotones()
        Else
            If Val(TxtMoneda7.Text) > 0 Then
                Mensaje("Debe asignar el monto completo otorgado", Nothing)
            Else

                ' Sums MONTODISPONIBLE over every donation line of this branch, so other services'
                ' lines also keep the session open.
                If funcion.Validar_Tabla_Sin_Max("SUM(MONTODISPONIBLE)", "DONACIONDETALLE", "CODDONACION = " & TextBox3.Tag & " AND CODSUCURSAL", TextBox5.Tag) > 0 Then
                    Mensaje("Quedan servicios en la Sucursal sin asignar", Nothing)
                Else
                    cmdAgregar.Text = "&Agregar"
                    TextBox6.Enabled = False
                    TxtMoneda1.Enabled = False
                    HabilitarBotones()

                End If
            End If
        End If
    End Sub
End Class
End Namespace

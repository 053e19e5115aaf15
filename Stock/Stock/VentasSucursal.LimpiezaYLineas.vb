Namespace Stock
''' <summary>
''' The sale's lines and the screen's small parts that VentasSucursal calls and its files do not hold,
''' as its nearest copy, the sale of the two warehouses VentasLX, has them (each line carries the
''' warehouse it is served from, "001" or "002", in Suc), through Pantallas where a helper does it.
''' </summary>
Partial Public Class VentasSucursal

    ''' <summary>
    ''' The screen made as its copies (VentasLX, VentasFarmacia) are: the data classes and tables that their
    ''' declarations make and VentasSucursal's only declare, made before InitializeComponent (whose boxes'
    ''' handlers already read the lines' table); then its components, and the old orders not covered removed.
    ''' </summary>
    Public Sub New()
        sentFuncion = New Funcion.Funcion
        sentVentas = New SentVentas.Ventas
        sentVentas2 = New SentVentasAut.Form1
        sentCompras = New SentCompras.Compras
        sentIva = New SentIva.IVA
        SentSaldoCliente = New SentSaldoCliente.SaldoCliente
        sentautorizacion = New SentAutorizacion.Autorizacion
        sentdetpc = New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
        SentTransferencias = New SentTransferencias.Transferencias
        myDataSet = New DataSet("myDataSet")
        myDataSet2 = New DataSet("myDataSet2")
        MakeTable()
        MakeTableFpago()
        detPrecio = New DataTable
        detRemision = New DataTable("detRemision")
        detVentas2 = New DataTable
        detTransferencias = New DataTable
        dtDatos = New DataTable
        TablaIva = New DataTable
        TablaDescuento = New DataTable
        dsRecorrer = New DataSet
        dsMoverVentas = New DataSet
        dsIva2 = New DataSet
        txtPrecio = New TxtMoneda.TxtMoneda
        estadotxt = New TextBox
        activotxt = New TextBox
        CargarDatos = True
        todoentregado = True
        InitializeComponent()
        VerificarPedidosNoCubiertos()
    End Sub

    ''' <summary>
    ''' The line in the line's boxes written into detVentas (Pantallas.EscribirLineaVenta) with the
    ''' warehouse it is served from, the order's quantity pending and no quantity authorized beyond the
    ''' stock (this screen authorizes none); its discount is the sale's (TxtMoneda17) with CALCDESC, else
    ''' the list's (TxtMoneda21), as its copy VentasLX takes it.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)
        If Not myDataSet.Tables.Contains("detVentas") Then myDataSet.Tables.Add(detVentas)
        EscribirLineaVenta(Me, detVentas, Linea, EstadoDetalle, ultimaLinea, If(CALCDESC = 1, TxtMoneda17, TxtMoneda21).Text, canDecimales,
                           ({"precioventalista", precioventalista}), ({"LINEAPEDIDO", lineaPedido}), ({"Suc", TextBox27.Text}), ({"CantidadPendiente", pendiente}),
                           ({"CantAuto", 0}), ({"AutoPor", ""}))
        MakeTotales()
    End Sub

    ''' <summary>The lines' grid: line, warehouse, code, description, quantity, discount, commission, price, exempt and taxed amounts.</summary>
    Private Sub MakeDataStyle()
        EstiloGrilla(dgDetalle, "detVentas", {"Cantidad", "Precioventabruto", "Exenta", "Gravada"}, ({"Lin", "", 25}), ({"Suc", "Suc", 50}), ({"Codigo", "Codigo", 100}),
                     ({"Descripcion", "Descripción", 220}), ({"Cantidad", "Cantidad", 70}), ({"DescuentoLinea", "Desc.(%)", 45}), ({"Porcencomi", "Comis.(%)", 45}),
                     ({"Precioventabruto", "Precio", 75}), ({"Exenta", "Exenta", 85}), ({"Gravada", "Gravada", 90}))
    End Sub

    ''' <summary>A new line, served from the first warehouse unless another is chosen.</summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
        RadioButton5.Enabled = True
        RadioButton6.Enabled = True
        RadioButton5.Checked = True
    End Sub

    ''' <summary>The line Linea (1-based) back in the line's boxes with its warehouse; the next MakeDataSet replaces it.</summary>
    Private Sub CargarLinea()
        Dim fila As DataRow = detVentas.Rows(Linea - 1)
        TextBox9.Tag = fila("CodProducto")
        TextBox9.Text = fila("Codigo")
        TextBox10.Text = fila("Descripcion")
        TxtMoneda3.TextoSQL(fila("Cantidad"))
        TxtMoneda29.TextoSQL(fila("DescuentoLinea"))
        codestado = sentFuncion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        TxtMoneda29.ReadOnly = False
        TxtMoneda4.TextoSQL(fila("precioventabruto"))
        TxtMoneda5.Text = fila("Exenta")
        TxtMoneda6.Text = fila("Gravada")
        If fila("Suc") = "001" Then
            RadioButton5.Checked = True
            TextBox27.Text = "001"
            TextBox27.Tag = 17
        ElseIf fila("Suc") = "002" Then
            RadioButton6.Checked = True
            TextBox27.Text = "002"
            TextBox27.Tag = 18
            TextBox27.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)
        End If
        MakeTotales()
        EstadoDetalle = 2
    End Sub

    ''' <summary>The frame around the line's box that has the focus (Pantallas.Marco).</summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
        Marco(Me, CType(a, Control), Mostrar)
    End Sub

    ''' <summary>The header, totals, lines and instalments of the sale on screen (Pantallas.VaciarNota).</summary>
    Private Sub limpiar()
        VaciarNota(Me, False)
        detVentas.Rows.Clear()
        detCobranza.Rows.Clear()
        dgDetalle.DataSource = Nothing
        DgCuotas.DataSource = Nothing
        Estado = 0
        cuentacuota = 0
    End Sub

    ''' <summary>The line being entered.</summary>
    Private Sub limpiarDetalle()
        VaciarNota(Me, True)
        EstadoDetalle = 0
        Linea = 0
    End Sub

    Private Sub LimpiarDatabinds()
        SinEnlaces(Me, False)
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        SinEnlaces(Me, True)
    End Sub

    Private Sub HabilitarBotones()
        Botones(Me, True)
    End Sub

    Private Sub DeshabilitarBotones()
        Botones(Me, False)
    End Sub

    ''' <summary>
    ''' The lines' table (Pantallas.LineasNota) with the line's warehouse, the order's quantity pending and
    ''' the quantity authorized and by whom, which the sale's save (SentVentasAut.Form1's insertar) reads.
    ''' </summary>
    Private Sub MakeTable()
        detVentas = LineasNota()
        For Each columna As String In {"Suc", "CantAuto", "AutoPor", "CantidadPendiente"}
            detVentas.Columns.Add(columna, GetType(String))
        Next
    End Sub

End Class
End Namespace

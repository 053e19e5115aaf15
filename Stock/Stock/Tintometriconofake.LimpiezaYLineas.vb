Namespace Stock
''' <summary>
''' What the tinting screen that invoices the order calls and no file holds, written from its callers
''' as Tintometrico's (the same boxes): its data classes and tables, the buttons of browse and edit
''' mode, the clearing of the order, its colour and its line, the list of invoiced orders that the
''' navigation walks, and a line (with its product) added or changed in the lines' table.
''' </summary>
Partial Public Class Tintometriconofake

    ''' <summary>The screen's data classes and tables (as its copy TintometricoJalralia makes them), the lines' table with the product of each line.</summary>
    Public Sub New()
        SentTintometrico = New Global.SentTintometrico.SentTintometrico()
        sentVentas = New Global.SentVentas.Ventas()
        SentSaldoCliente = New Global.SentSaldoCliente.SaldoCliente()
        CargarDatos = True
        sentFuncion = New Funcion.Funcion()
        detVentas = New DataTable("detVentas")
        ColumnasConProducto(detVentas)
        myDataSet = New DataSet("myDataSet")
        dtDescripcion = New DataTable
        detPrecio = New DataTable
        sentdetpc = New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle()
        dsRecorrer = New DataSet
        dsMoverVentas = New DataSet
        estadotxt = New TextBox
        activotxt = New TextBox
        txtprecio = New TextBox
        dsIva2 = New DataSet
        TablaIva = New DataTable
        detCobranza = New DataTable("detCobranza")
        AccesoVentas = New AccesoVentas()
        InitializeComponent()
    End Sub

    ''' <summary>Browse mode: the record commands on, Grabar and Cancelar off.</summary>
    Public Sub HabilitarBotones()
        EstadoBotones(True)
    End Sub

    ''' <summary>Edit mode: only Grabar and Cancelar.</summary>
    Public Sub DeshabilitarBotones()
        EstadoBotones(False)
    End Sub

    Private Sub EstadoBotones(ByVal navegando As Boolean)
        Tintometrico.Botones(navegando, cmdGrabar, cmdCancelar, cmdNuevo, cmdModificar, cmdEliminar, cmdBuscar, cmdReporte, cmdPrimero, cmdAnterior, cmdSiguiente, cmdUltimo)
    End Sub

    ''' <summary>An empty order: its colour, its line, its sale, customer and preparer, and no lines.</summary>
    Public Sub Limpiar()
        LimpiarDatabinds()
        Limpiar_cabecera()
        Limpiar_detalle()
        VaciarOrden(Me, detVentas, dgDetalle)
        total = 0
    End Sub

    ''' <summary>The order's sale, customer, preparer, number and totals emptied on the screen (TintometricoJalralia's too), and no lines.</summary>
    Friend Shared Sub VaciarOrden(ByVal pantalla As Control, ByVal lineas As DataTable, ByVal grilla As DataGrid)
        Tintometrico.Vaciar(pantalla, "TextBox2", "TextBox4", "TextBox6", "TextBox22", "TextBox100", "Label11", "Label14", "Label38", "TxtMoneda2", "TxtMoneda7")
        For Each nombre As String In {"TextBox2", "TextBox4", "TextBox6", "TextBox100"}
            pantalla.Controls.Find(nombre, True)(0).Tag = 0
        Next
        lineas.Rows.Clear()
        grilla.TableStyles.Clear()
        grilla.DataSource = Nothing
    End Sub

    ''' <summary>The colour's boxes: its code, remark, price and quantity, and its base and size.</summary>
    Private Sub Limpiar_cabecera()
        Tintometrico.Vaciar(Me, "TextBox1", "TextBox3", "TxtMoneda1", "TxtMoneda5", "rbBase1", "rbBase2", "rbBase3", "rbBase4", "rbBase5", "rbBase6", "rbBase7", "rbMedida13", "rbMedida14", "rbMedida15")
    End Sub

    ''' <summary>The boxes of the line being added or changed, its product too.</summary>
    Private Sub Limpiar_detalle()
        Tintometrico.Vaciar(Me, CajasDetalle)
        For Each caja As TextBox In {TextBox10, TextBox11, TextBox12, TextBox19}
            caja.Tag = 0
        Next
        EstadoDetalle = 0
    End Sub

    ''' <summary>The boxes of the line of the tinting screens that invoice the order, with its product.</summary>
    Friend Shared ReadOnly CajasDetalle As String() = {"TextBox7", "TextBox8", "TextBox10", "TextBox11", "TextBox12", "TextBox19", "Label37", "TxtMoneda3", "TxtMoneda4", "TxtMoneda6"}

    ''' <summary>A new price for the colour: its price and quantity boxes empty.</summary>
    Private Sub LimpiarDetPrecio()
        Tintometrico.Vaciar(Me, "TxtMoneda1", "TxtMoneda5")
    End Sub

    ''' <summary>The company's invoiced orders (dtCodigo), read again when CargarDatos asks it.</summary>
    Public Sub VerificarDatos()
        If CargarDatos OrElse dtCodigo Is Nothing Then
            dtCodigo = SentTintometrico.DsRecorrerCodigoInmo(EmpCodigo)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>The line in the line's boxes, with its product, into the table: the row of the line being changed (CargarLinea), else a new row. Every caller hands estado 0.</summary>
    Private Sub MakeDataSet(ByVal estado As Integer)
        If myDataSet.Tables.Contains("detVentas") = False Then myDataSet.Tables.Add(detVentas)
        LineaConProducto(Me, detVentas, EstadoDetalle = 0, Linea)
    End Sub

    ''' <summary>The lines' table of the tinting screens that invoice the order: Tintometrico's, with each line's product.</summary>
    Friend Shared Sub ColumnasConProducto(ByVal tabla As DataTable)
        Tintometrico.ColumnasLinea(tabla)
        tabla.Columns.Add("CodProducto", GetType(Long))
        tabla.Columns.Add("CodigoBarra", GetType(String))
        tabla.Columns.Add("DesProducto", GetType(String))
    End Sub

    ''' <summary>The line in the screen's line boxes and its product (TextBox19, Label37) into the row of the line being changed, or a new row.</summary>
    Friend Shared Sub LineaConProducto(ByVal pantalla As Control, ByVal tabla As DataTable, ByVal nueva As Boolean, ByVal linea As Integer)
        Dim fila As DataRow = Tintometrico.FilaDeLinea(tabla, nueva, linea)
        Tintometrico.LineaAFila(pantalla, fila)
        Dim producto As Control = pantalla.Controls.Find("TextBox19", True)(0)
        fila("CodProducto") = Val(producto.Tag & "")
        fila("CodigoBarra") = producto.Text.Trim
        fila("DesProducto") = pantalla.Controls.Find("Label37", True)(0).Text
    End Sub

    Private Sub MakeDataStyle()
        DGStyle()
    End Sub

    ''' <summary>The next line: its boxes empty and the colour's code to type.</summary>
    Private Sub agregarNuevoDetalle()
        Limpiar_detalle()
        txtFocus.Text = "linea"
        TextBox1.Focus()
    End Sub

End Class
End Namespace

Namespace Stock
''' <summary>
''' What the preparation and production order screens do alike: their background's colours, kept in
''' ElriVo.xml beside the program, the preparation orders' tables and boxes, and the production
''' orders' products' grid, raw materials without a branch, currency and printout.
''' </summary>
Partial Module Pantallas

    ''' <summary>
    ''' The form's colours under the keys &lt;form's name&gt;Color1 and Color2 of ElriVo.xml's Usuario
    ''' section: read into the pickers, or the pickers' colours written back when guardar; keys that
    ''' the file lacks are left alone.
    ''' </summary>
    Public Sub Colores(ByVal formulario As Form, ByVal arriba As LaMarvin.Windows.Forms.ColorPicker, ByVal abajo As LaMarvin.Windows.Forms.ColorPicker, ByVal guardar As Boolean)
        Dim archivo As String = IO.Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "ElriVo.xml")
        If Not IO.File.Exists(archivo) Then Exit Sub
        Dim doc As New Xml.XmlDocument
        doc.Load(archivo)
        For Each nodo As Xml.XmlNode In doc("configuration")("Usuario")
            If nodo.Name <> "add" Then Continue For
            Dim valor As Xml.XmlNode = nodo.Attributes.GetNamedItem("value")
            Select Case nodo.Attributes.GetNamedItem("key").Value
                Case formulario.Name & "Color1"
                    If guardar Then valor.Value = arriba.Color.Name Else arriba.Color = Color.FromName(valor.Value)
                Case formulario.Name & "Color2"
                    If guardar Then valor.Value = abajo.Color.Name Else abajo.Color = Color.FromName(valor.Value)
            End Select
        Next
        If guardar Then doc.Save(archivo)
    End Sub

    ''' <summary>The lines of a preparation order (detPreparar), as the preparation screens fill them from their boxes.</summary>
    Public Function LineasPreparacion() As DataTable
        Dim lineas As DataTable = TablaDeLineas("detPreparar", "Codigo", "Descripcion", "CodPreparada", "CodProducto", "CantidadVendida", "CantidadApreparar",
                                                "CantidadPreparada", "PendientePreparar", "CantidadEntregada", "PendienteEntregar", "Deposito")
        lineas.Columns.Add("CodUsuario", GetType(Long))
        lineas.Columns.Add("ULCANTIDAD", GetType(Decimal))
        lineas.Columns.Add("TotalPrep", GetType(Boolean))
        For Each columna As String In {"CanTotalPrep", "Cantidad", "pendiente"}
            lineas.Columns.Add(columna, GetType(Decimal))
        Next
        Return lineas
    End Function

    ''' <summary>The sale's lines with what was prepared and delivered of each (detPrepararDetVentas).</summary>
    Public Function LineasVentaPreparacion() As DataTable
        Return TablaDeLineas("detPrepararDetVentas", "Codigo", "Descripcion", "CodPreparada", "CodProducto", "CantidadVendida", "CantidadPreparada", "PendientePreparar",
                             "CantidadEntregada", "PendienteEntregar", "CantidadApreparar", "Deposito")
    End Function

    ''' <summary>The preparations of a product of the sale (DetEntregaVentas).</summary>
    Public Function Preparaciones() As DataTable
        Return TablaDeLineas("DetEntregaVentas", "CodPreparada", "CodDeposito", "Deposito", "NumOrPreparacion", "FechaPreparacion", "CantidadVendida", "CantidadPreparada",
                             "CantidadApreparar", "PendientePreparar")
    End Function

    ''' <summary>A table named so: its line number Lin and the text columns given.</summary>
    Private Function TablaDeLineas(ByVal nombre As String, ByVal ParamArray columnas() As String) As DataTable
        Dim t As New DataTable(nombre)
        t.Columns.Add("Lin", GetType(Long))
        For Each columna As String In columnas
            t.Columns.Add(columna, GetType(String))
        Next
        Return t
    End Function

    ''' <summary>
    ''' The preparation order screens (OrdenPreparacion and its copy OrdenPreparacionJefe, whose
    ''' boxes bear the same names): an empty order, its sale's header, the preparation's data, its
    ''' lines (the tables given) and the report's filters.
    ''' </summary>
    Public Sub LimpiarPreparacion(ByVal formulario As Form, ByVal ParamArray tablas() As DataTable)
        Poner(formulario, "", "TextBox1", "TextBox2", "TextBox3", "TextBox4", "TextBox5", "TextBox6", "TextBox7", "TextBox17", "TextBox29", "TextBox30", "TextBox32",
              "TextBox35", "Label19", "Label20", "Label29", "Label31", "Label53", "Label57")
        For Each tabla As DataTable In tablas
            tabla.Rows.Clear()
        Next
        SinDatos(formulario, "dgDetalle", "dgDetVentas")
        CType(formulario.Controls.Find("CheckBox1", True)(0), CheckBox).Checked = False
        LimpiarInformePreparacion(formulario)
    End Sub

    ''' <summary>The filters of a preparation screen's report (GroupBox2), "0" meaning no limit.</summary>
    Public Sub LimpiarInformePreparacion(ByVal formulario As Form)
        Poner(formulario, "0", "TextBox14", "TextBox15", "TextBox16", "TextBox18", "TextBox19", "TextBox20", "TextBox21", "TextBox22")
        Poner(formulario, "", "Label15", "Label16", "Label17", "Label18", "Label22", "Label23")
    End Sub

    ''' <summary>The line being edited on a preparation screen, its quantities 0.</summary>
    Public Sub LimpiarLineaPreparacion(ByVal formulario As Form)
        formulario.Controls.Find("Volcar1", True)(0).BringToFront()
        formulario.Controls.Find("Volcar2", True)(0).SendToBack()
        Poner(formulario, "", "TextBox9", "TextBox10", "TextBox12")
        Poner(formulario, "0", "TxtMoneda1", "TxtMoneda2", "TxtMoneda3", "TxtMoneda4", "TxtMoneda11", "TxtMoneda12", "TxtMoneda13", "TxtMoneda19")
    End Sub

    ''' <summary>The line of a preparation screen's history (GroupBox3) and its preparations (the table given).</summary>
    Public Sub LimpiarPreparacionesLinea(ByVal formulario As Form, ByVal preparaciones As DataTable)
        Poner(formulario, "", "TextBox23", "TextBox24", "TextBox25", "TxtMoneda5", "TxtMoneda6", "TxtMoneda7", "TxtMoneda8", "TxtMoneda14", "TxtMoneda15", "TxtMoneda16")
        preparaciones.Rows.Clear()
        SinDatos(formulario, "dgDetEntregas")
        LimpiarPreparacionLinea(formulario)
    End Sub

    ''' <summary>The boxes of one preparation of the history.</summary>
    Public Sub LimpiarPreparacionLinea(ByVal formulario As Form)
        Poner(formulario, "", "TextBox26", "TextBox27", "TextBox28", "TextBox34", "TxtMoneda9", "TxtMoneda17", "TxtMoneda18")
    End Sub

    ''' <summary>The form's controls of those names (those it has) show texto, with 0 as their code.</summary>
    Private Sub Poner(ByVal formulario As Form, ByVal texto As String, ByVal ParamArray nombres() As String)
        For Each nombre As String In nombres
            For Each c As Control In formulario.Controls.Find(nombre, True)
                c.Text = texto
                c.Tag = 0
            Next
        Next
    End Sub

    ''' <summary>The form's grids of those names show nothing.</summary>
    Private Sub SinDatos(ByVal formulario As Form, ByVal ParamArray grillas() As String)
        For Each nombre As String In grillas
            Dim grilla As DataGrid = CType(formulario.Controls.Find(nombre, True)(0), DataGrid)
            grilla.TableStyles.Clear()
            grilla.DataSource = Nothing
        Next
    End Sub

    ''' <summary>The products' grid of a production order (table dtProductos): the columns given as (column, header, width).</summary>
    Public Sub EstiloProductos(ByVal grilla As DataGrid, ByVal ParamArray columnas()() As Object)
        EstiloGrilla(grilla, "dtProductos", {"CANTIDAD", "COSTO", "TOTAL"}, columnas)
    End Sub

    ''' <summary>Selects the raw materials of a production order that no branch supplies yet (branch 0), so that one is given.</summary>
    Public Sub SinSucursal(ByVal grilla As DataGrid, ByVal materiaPrima As DataTable)
        For n As Integer = 0 To materiaPrima.Rows.Count - 1
            If Val(materiaPrima.Rows(n)("CODSUCURSAL")) = 0 Then grilla.Select(n) Else grilla.UnSelect(n)
        Next
    End Sub

    ''' <summary>
    ''' A production order's currency's decimals: the rates' (the company's) and the amounts' (the
    ''' currency's), which it returns.
    ''' </summary>
    Public Function DecimalesOrden(ByVal moneda As TextBox, ByVal cotizacion1 As TxtMoneda.TxtMoneda, ByVal cotizacion2 As TxtMoneda.TxtMoneda,
                                   ByVal ParamArray importes() As TxtMoneda.TxtMoneda) As Integer
        Dim decimalesCotizacion As String = If(funcion.DecimalPrincipal(EmpCodigo), CStr(CANDECIMALESIMPORTE), "0")
        cotizacion1.TxtMonedaDecimales = decimalesCotizacion
        cotizacion2.TxtMonedaDecimales = decimalesCotizacion
        Dim decimales As Integer = If(funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda.Tag, EmpCodigo) = "0", 0, CANDECIMALESIMPORTE)
        For Each importe In importes
            importe.TxtMonedaDecimales = decimales
        Next
        Return decimales
    End Function

    ''' <summary>A production order's currency: the company's default (the first by priority) in its box and label; False and a message when it has none.</summary>
    Public Function MonedaOrdenPredeterminada(ByVal moneda As TextBox, ByVal descripcion As Label, ByVal win As WinPopup.WinPopup) As Boolean
        Dim predeterminada As DataTable = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
        If predeterminada.Rows.Count = 0 Then
            Mensaje("No existe moneda predeterminada", win)
            Return False
        End If
        moneda.Tag = predeterminada.Rows(0).Item("CODMONEDA")
        moneda.Text = predeterminada.Rows(0).Item("NUMMONEDA")
        descripcion.Text = predeterminada.Rows(0).Item("DESMONEDA")
        Return True
    End Function

    ''' <summary>A production order's currency's selling rates for the date in the rate boxes; a message when it has none.</summary>
    Public Sub CotizacionOrden(ByVal moneda As TextBox, ByVal fecha As Fecha.Fecha, ByVal cotizacion1 As TxtMoneda.TxtMoneda, ByVal cotizacion2 As TxtMoneda.TxtMoneda,
                               ByVal win As WinPopup.WinPopup)
        Try
            Dim cotizacion As DataTable = funcion.Moneda_Cotizacion(EmpCodigo, moneda.Tag, fecha.FechaCadena).Tables("Table")
            cotizacion1.TextoSQL(cotizacion.Rows(0)("Cotizacion1venta"))
            cotizacion2.TextoSQL(cotizacion.Rows(0)("Cotizacion2venta"))
        Catch
        End Try
        If cotizacion1.Text = "0" Or cotizacion2.Text = "0" Then
            Mensaje("No existe una cotización cargada para la fecha " & fecha.FechaCadena & " , por favor ingrese una", win)
        End If
    End Sub

    ''' <summary>Prints a production order's data on the voucher's printer of this machine (nomImpresora), after asking.</summary>
    Public Sub ImprimirOrdenProduccion(ByVal datos As Func(Of DataSet), ByVal win As WinPopup.WinPopup)
        If nomImpresora = "" Or nomImpresora = "0" Then
            Mensaje("Comprobante no impreso", win)
            Exit Sub
        End If
        If MsgBox("¿Desea imprimir este comprobante?", 4 + 32, "Orden de Producción") <> vbYes Then Exit Sub
        Mensaje("Imprimiendo comprobante", win)
        reporte = New Reportes.impOrdenProduccion
        reporte.SetDataSource(datos())
        reporte.PrintOptions.PrinterName = nomImpresora
        reporte.PrintToPrinter(1, False, 0, 0)
    End Sub

End Module
End Namespace

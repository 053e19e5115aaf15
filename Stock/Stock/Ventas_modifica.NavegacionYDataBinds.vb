' Loads sales into the form one at a time, checks whether a sale may be deleted, and fills the
' form's controls, grids and payment tables for the selected sale. The four navigation methods
' share one sequence. VerificarDatos first reloads the code table dtCodigo if the CargarDatos flag
' is set. The method then moves the form's BindingContext position on dtCodigo and calls
' AsignarDataBinds. AsignarDataBinds reads the sale code bound in TextBox1 and loads its header
' into dtDescripcion. It binds that header to the controls, reads what it needs, and then runs the
' clearing routines again. After that it loads installments, payment forms, checks, cards, credit
' notes and the range, ESN and SIM card grids. AsignarDataBindsBuscar runs the same load from a
' code already placed in TextBox1.
Imports Stock.TextoSQL
Imports System.Data
Imports System.Data.SqlClient
Imports Stock.Reportes
Imports Stock.TextConta.Cls_Conta
Imports Stock.Principal
Imports WinPopup.WinPopup
Imports System.Drawing.Printing
Imports Stock.SentVentas
Imports Stock.SentCliente
Imports Stock.Funcion.Funciones
Imports Stock.sentConsultaTPY
Imports Stock.Sent_RangoVendedor
Imports System.Management
Imports System.Windows.Forms
Namespace Stock
Partial Public Class Ventas_modifica
    Inherits System.Windows.Forms.Form


#Region "Mantenimiento de Productos"

    'Metodo Eliminar
    Private Sub Eliminar()


        ' Nothing can be deleted when no sale code is shown; every check below uses Val of this
        ' same text.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub

        'Se Verifica si la VENTA ACTUAL ESTA ANULADA EN ESTADO = 1

        If funcion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", Val(TextBox1.Text), EmpCodigo) = 1 Then

            ' The checks run in a fixed order and the first one that matches shows its message and
            ' stops, so deletion happens only when all five pass. ESTADO equal to 1 in VENTAS for
            ' this code and company is the annulled state.
            Mensaje("Esta factura está anulada y no se puede eliminar", WinPopup1)

            Exit Sub

        End If

        'Se Verifica si la VENTA ACTUAL ya registró cobros en la tabla FACTURAAFECTADA

        If funcion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then

            ' Maximo returning a value above zero means at least one FACTURAAFECTADA row carries
            ' this sale code; a sale with no such rows falls through to the next check.
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados", WinPopup1)

            Exit Sub

        End If

        'Se Verifica si la VENTA ACTUAL Se encuentra asentada en el sub-diario

        If funcion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then

            ' Any MOVIASIENTOMOVI row referencing the sale blocks deletion in the same way as the
            ' check above.
            Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente", WinPopup1)

            Exit Sub

        End If

        'Se Verifica si la VENTA ACTUAL se encuentra COBRADA en caja

        If funcion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then

            ' A row in CAJAFACTURASCOBRADAS for this sale code blocks deletion.
            Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja", WinPopup1)

            Exit Sub

        End If

        'Se Verifica si la VENTA ACTUAL se encuentra en el libro de ventas

        If funcion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then

            ' A sale counts as in the sales book when its own VENTAS row has a non-null
            ' CODCONVENTAS; a null there lets deletion proceed.
            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas", WinPopup1)

            Exit Sub

        End If
        'Se envía el código a borrarse
        sentVentas.eliminar(Val(TextBox1.Text), TextBox17.Tag, detVentas, detCobranza)


        ' The delete call before this line receives the sale code, the Tag of TextBox17 (filled
        ' from CODSUCURSAL when the sale was loaded) and the detVentas and detCobranza tables.
        ' Focus then returns to the modify button.
        cmdModificar.Focus()

    End Sub
#End Region

#Region "Procedimientos"
    'Procedimiento para ir al Primer registro en el DataSet 
    Public Sub Primero()

        ' The pending reload runs before the position changes, so the move applies to the current
        ' contents of dtCodigo and not to a table about to be replaced.
        VerificarDatos()

        Me.BindingContext(dtCodigo).Position = 0

        AsignarDataBinds()

    End Sub
    'Procedimiento para ir al Siguiente registro en el DataSet 
    Public Sub Siguiente()

        VerificarDatos()

        ' The CurrencyManager keeps Position within the row range, so pressing next on the last
        ' row leaves the form on that row.
        Me.BindingContext(dtCodigo).Position += 1

        AsignarDataBinds()

    End Sub
    'Procedimiento para ir al Anterior registro en el DataSet 
    Public Sub Anterior()

        VerificarDatos()

        Me.BindingContext(dtCodigo).Position -= 1

        AsignarDataBinds()

    End Sub
    'Procedimiento para ir al Ultimo registro en el DataSet 
    Public Sub Ultimo()

        VerificarDatos()

        ' With 10 rows in dtCodigo this sets position 9.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1

        AsignarDataBinds()

    End Sub
    'Procedimiento para Verificar Datos Cambiados
    Public Sub VerificarDatos()
        ' CargarDatos marks dtCodigo as out of date. When it is set, the old rows are emptied and
        ' dtCodigo is replaced by the first table returned for the current company, with an empty
        ' filter.
        If CargarDatos = True Then

            dtCodigo.Rows.Clear()

            dtCodigo = sentVentas.DsRecorrerCodigo(EmpCodigo, "").Tables(0)

            ' The controls are rebound to the new table, and the flag is reset so the next
            ' navigation does not query again.
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''Procedimiento para Asignar los Datos desde el DataSet a los Obejtos del Formulario
    Private Sub AsignarDataBinds()

        ' Both clearing routines run before any Add, because WinForms throws when a second binding
        ' is added to a property that is already bound.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' The binding goes through the form's BindingContext for dtCodigo, so TextBox1 shows
        ' CODVENTA of whichever row the navigation methods selected.
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODVENTA"))

        ' An empty dtCodigo leaves TextBox1 blank. The method stops here with all other controls
        ' left unbound.
        If TextBox1.Text.Trim.Length = 0 Then Exit Sub
        'para el  detalle metodo mediante el boton modificar.
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        ' Several controls get two bindings: Text takes the visible number and Tag takes the
        ' internal code. The Tags of TextBox3 and TextBox7 are read by the RANGOVENDEDOR lookups
        ' below.
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTATIMBRADO"))
        Label61.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        ' These two calls come after the currency fields are bound and before the amount fields,
        ' so they run with this sale's currency already in TextBox6.
        DecimalMoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))

        TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))

        TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))
        TextBox41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        ' TextBox42 takes a plain copy of the sale number. It is hidden at the end of this method
        ' while TextBox4 is shown.
        TextBox42.Text = Label61.Text

        ' The filter text ends in "AND CODVENDEDOR" and the seller Tag is passed as the value to
        ' compare. This looks up the timbrado number and validity date for this voucher type and
        ' seller in the current company, and it must run while the Tags still hold the bound
        ' codes.
        NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR" _
                                                 , TextBox7.Tag, EmpCodigo)

        FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR" _
                                             , TextBox7.Tag, EmpCodigo)

        ' The clearing routines run a second time, now that every needed value has been read from
        ' the bound header.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Every amount control, including TxtMoneda9 and TxtMoneda12, which get no binding in this
        ' method, passes its current text through TextoSQL.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)

        ' The detail lines are reloaded only when actualizaDetalle is set; otherwise the detail
        ' already on screen is kept.
        If actualizaDetalle = True Then
            CargarDetalle()

        End If
        ' CargaFacturaCobrar adds one to cuentacuota per installment row without resetting it, so
        ' the reset must come first. For example, three installment rows give 3 and select
        ' RadioButton2, and none selects RadioButton1.
        cuentacuota = 0
        CargaFacturaCobrar()

        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        ' IvaPredeterminado runs only when CALCIVA equals 1.
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        CalcularVuelto()
        TextBox4.Visible = True
        TextBox42.Visible = False
        ' The four table builders run before CargarRangoGenerados and the Dsn and SimCard loaders
        ' that fill and show grids.
        MakeTableTpy()
        MakeTableTarjetas()
        MakeTableDsn()
        MakeTableSimcard()
        CargarRangoGenerados()
        CargarDsnBinds()
        CargarSimCardBinds()
        Panel2.Enabled = True
    End Sub
    ''' <summary>
    ''' Same load as AsignarDataBinds, starting from the code already in TextBox1. TextBox1 is not
    ''' bound to dtCodigo here, and there is no early exit on an empty code.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        'para el  detalle metodo mediante el boton buscar.
        dtDescripcion.Rows.Clear()
        ' The old header rows are emptied before the variable is pointed at the freshly queried
        ' table.
        dtDescripcion = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))

        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTATIMBRADO"))
        Label61.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENTA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        DecimalMoneda()
        DecimalCotizacion()
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "MODALIDADPAGO"))
        TxtMoneda17.DataBindings.Add(New Binding("Text", dtDescripcion, "PORCENTAJEDESCUENTO"))

        TxtMoneda25.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTECOBRO"))

        TxtMoneda27.DataBindings.Add(New Binding("Text", dtDescripcion, "VUELTO"))

        TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox17.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label31.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRENVIO"))
        TextBox41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        TextBox42.Text = Label61.Text

        NroTimbrado = funcion.Descripcion_Tabla("NROTIMBRADO", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR" _
                                                 , TextBox7.Tag, EmpCodigo)

        FechaValidez = funcion.Descripcion_Tabla("FECHAVALIDEZ", "RANGOVENDEDOR", "CODCOMPROBANTE = " & TextBox3.Tag & " AND CODVENDEDOR" _
                                             , TextBox7.Tag, EmpCodigo)

        ' TextBox4 is shown and TextBox42 hidden before the second clearing, the reverse of the
        ' order in AsignarDataBinds.
        TextBox4.Visible = True
        TextBox42.Visible = False
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda17.TextoSQL(TxtMoneda17.Text)
        TxtMoneda25.TextoSQL(TxtMoneda25.Text)
        TxtMoneda27.TextoSQL(TxtMoneda27.Text)


        If actualizaDetalle = True Then
            CargarDetalle()

        End If
        cuentacuota = 0
        CargaFacturaCobrar()

        If cuentacuota > 0 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
        End If
        If CALCIVA = 1 Then
            IvaPredeterminado()
        End If
        CargarFormaCobro()
        CargarCheque()
        CargarTarjeta()
        CargarNotaCredito()
        CalcularVuelto()
        MakeTableTpy()
        MakeTableTarjetas()
        MakeTableDsn()
        MakeTableSimcard()
        CargarRangoGenerados()
        CargarDsnBinds()
        CargarSimCardBinds()
        Panel2.Enabled = True
    End Sub
    Private Sub CargarRangoGenerados()
        If TextBox1.Text.Trim.Length > 0 Then
            ' The grid is set and styled only when the sale has generated ranges; else it is left empty.
            dgRangosGenerados.DataSource = Nothing
            ' Range rows come from the sale code. The style built next maps the table name
            ' "Rangos", so it only takes effect if the returned table has that name.
            detRango = sentVentas.CargarRangosGenerados(Val(TextBox1.Text))
            If detRango.Rows.Count > 0 Then
                dgRangosGenerados.DataSource = detRango
                MakeStyleRangosGenerados()
            End If
        End If
    End Sub
    Private Sub CargarDsnBinds()
        'Dsn
        If TextBox1.Text.Trim.Length > 0 Then
            dgDsn.DataSource = Nothing
            ' Each returned row is copied into TextBox9, TextBox21 (Tag and Text) and
            ' TextBox35.Tag, and then MakeDataseDsn runs once for that row. After the loop these
            ' controls still hold the last row's values.
            dt = sentVentas.CargarDsn_MODIFICADO(TextBox1.Text)
            If dt.Rows.Count > 0 Then
                For i As Long = 0 To dt.Rows.Count - 1
                    TextBox9.Text = dt.Rows(i).Item("CODPRODUCTO")
                    TextBox21.Tag = dt.Rows(i).Item("CODEQUIPO")
                    TextBox21.Text = dt.Rows(i).Item("ESN")
                    TextBox35.Tag = dt.Rows(i).Item("CODSUCURSAL")
                    MakeDataseDsn()
                Next i
                ' detDsn is attached to the grid and styled only after every row has been
                ' processed.
                dgDsn.DataSource = detDsn
                MakeStyleDSN()
            End If
        End If
    End Sub
    Private Sub CargarSimCardBinds()
        'Simcard
        If TextBox1.Text.Trim.Length > 0 Then
            ' The grid is set and styled only when the sale has SIM cards; else it is left empty.
            dgSimcard.DataSource = Nothing
            detSimcard = sentVentas.CargarSimCard(TextBox1.Text)
            If detSimcard.Rows.Count > 0 Then
                dgSimcard.DataSource = detSimcard
                MakeStyleSimcard()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Builds the grid style for the "Rangos" table. CodProducto is kept as a zero-width column,
    ''' and Cantidad takes the form width minus 725; a 1000-pixel form gives it 275.
    ''' </summary>
    Private Function MakeStyleRangosGenerados()
        Dim tStyle As DataGridTableStyle = New DataGridTableStyle
        tStyle.MappingName = "Rangos"
        tStyle.AlternatingBackColor = Color.LightGray
        tStyle.AllowSorting = False

        Dim tTextColumn As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tTextColumn = New DataGridTextBoxColumn
        tTextColumn.MappingName = "NUMVENTA"
        tTextColumn.HeaderText = "Ventas Nro."
        tTextColumn.Width = 85
        tStyle.GridColumnStyles.Add(tTextColumn)

        tTextColumn = New DataGridTextBoxColumn
        tTextColumn.MappingName = "CodigoBarra"
        tTextColumn.HeaderText = "Cod. Producto"
        tTextColumn.Width = 90
        tStyle.GridColumnStyles.Add(tTextColumn)

        tTextColumn = New DataGridTextBoxColumn
        tTextColumn.MappingName = "CodProducto"
        tTextColumn.HeaderText = "CodProducto"
        tTextColumn.Width = 0
        tStyle.GridColumnStyles.Add(tTextColumn)

        tTextColumn = New DataGridTextBoxColumn
        tTextColumn.MappingName = "Rango1"
        tTextColumn.HeaderText = "Desde"
        tTextColumn.Width = 120
        tStyle.GridColumnStyles.Add(tTextColumn)

        tTextColumn = New DataGridTextBoxColumn
        tTextColumn.MappingName = "Rango2"
        tTextColumn.HeaderText = "Hasta"
        tTextColumn.Width = 120
        tStyle.GridColumnStyles.Add(tTextColumn)

        tTextColumn = New DataGridTextBoxColumn
        tTextColumn.MappingName = "Cantidad"
        tTextColumn.HeaderText = "Cantidad"
        tTextColumn.Width = Me.Width - 725
        tStyle.GridColumnStyles.Add(tTextColumn)

        tStyle.SelectionBackColor = Color.PaleGreen

        ' The old styles are cleared first so that the grid holds exactly this one style for the
        ' mapping.
        dgRangosGenerados.ReadOnly = True
        dgRangosGenerados.TableStyles.Clear()
        dgRangosGenerados.TableStyles.Add(tStyle)

    End Function
    ''' <summary>
    ''' Grid style mapped to a table named "detDsn". CodProducto and Descripcion have width 0, and
    ''' ESN gets the form width minus 330; a 1000-pixel form gives 670.
    ''' </summary>
    Private Function MakeStyleDSN1()
        Dim tStyle As DataGridTableStyle = New DataGridTableStyle
        tStyle.MappingName = "detDsn"
        tStyle.AlternatingBackColor = Color.LightGray
        tStyle.AllowSorting = False

        Dim tTextColumn As DataGridTextBoxColumn = New DataGridTextBoxColumn
        tTextColumn.MappingName = "Lin"
        tTextColumn.HeaderText = "Línea"
        tTextColumn.Width = 50
        tStyle.GridColumnStyles.Add(tTextColumn)

        tTextColumn = New DataGridTextBoxColumn
        tTextColumn.MappingName = "CodProducto"
        tTextColumn.HeaderText = "CodProducto"
        tTextColumn.Width = 0
        tStyle.GridColumnStyles.Add(tTextColumn)

        tTextColumn = New DataGridTextBoxColumn
        tTextColumn.MappingName = "Descripcion"
        tTextColumn.HeaderText = "Descripcion"
        tTextColumn.Width = 0
        tStyle.GridColumnStyles.Add(tTextColumn)

        tTextColumn = New DataGridTextBoxColumn
        tTextColumn.MappingName = "ESN"
        tTextColumn.HeaderText = "ESN"
        tTextColumn.Width = Me.Width - 330
        tStyle.GridColumnStyles.Add(tTextColumn)


        tTextColumn = New DataGridTextBoxColumn
        tTextColumn.MappingName = "Cantidad"
        tTextColumn.HeaderText = "Cantidad"
        tTextColumn.Width = 55
        tStyle.GridColumnStyles.Add(tTextColumn)

        tStyle.SelectionBackColor = Color.PaleGreen

        dgDsn.ReadOnly = True
        dgDsn.TableStyles.Clear()
        dgDsn.TableStyles.Add(tStyle)

    End Function

    ''' <summary>
    ''' Reads the sale's installments through a data reader into a fresh myDataSet2. For each row it
    ''' puts cuota, importe and vencimiento into the payment controls, formats the amount, counts
    ''' the row, adds it through MakeDataSetCobranza and clears the controls for the next row. Two
    ''' rows leave cuentacuota 2 higher than it was before the call.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        ' The input controls are cleared and the payment table is built before the first row is
        ' read.
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            Do While dr.Read()

                TxtMoneda16.Text = dr.Item("cuota")

                TxtMoneda13.Text = dr.Item("importe")

                TextBox25.Text = dr.Item("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)

                cuentacuota = cuentacuota + 1

                ' Only the first row returned fills fechaPV, so fechaPV holds that row's due date.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()

                LimpiaFormaPago()


            Loop
        Finally
            ' Closing in Finally frees the reader even if reading or converting a row throws, and
            ' the cobranza grid is styled in either case.
            dr.Close()
            MakeDataStyleCobranza()

        End Try
    End Sub

#End Region


End Class
End Namespace

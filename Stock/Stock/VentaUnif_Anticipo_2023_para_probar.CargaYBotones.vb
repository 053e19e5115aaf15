' Loads one saved sale into the form and wires the toolbar buttons, the detail grid and the
' keyboard handlers. AsignarDataBindsBuscar reads the header row for the code in TxtCodventa,
' fills the header controls, then calls CargaFacturaCobrar for the installments and CargarDetalle
' for the lines, which are fetched on a background task. The methods share form-level state:
' dtMoverVentas, detVentas, cuentacuota, Linea and EstadoDetalle. Deleting a detail line renumbers
' the "Lin" column and recomputes totals through MakeTotales2022. The key handlers move focus on
' Enter and open lookups on '*'; Option Compare Text makes the plain string comparisons in this
' file case-insensitive.
Option Compare Text

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports System.Data.SqlClient
Imports System.Net.Mail

Imports System.Drawing.Printing

Imports FnFE


Namespace stock
Partial Public Class VentaUnif_Anticipo_2023_para_probar
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the whole form from the header, installment and detail data of the sale whose code is
    ''' in TxtCodventa; when no header row is found, nothing but the header table changes.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(parametro_busqueda As Long)
        ' The previous header table is released and emptied before it is replaced with the rows
        ' for this sale code and the current company; Val turns non-numeric text into 0.
        dtMoverVentas.Dispose()
        dtMoverVentas.Clear()
        dtMoverVentas = sentVentas.DTRecorrerDescripcion(Val(TxtCodventa.Text.Trim), Principal.EmpCodigo)
        Dim DT_Detalle As New DataTable
        Dim DT_facturaElectronica As New DataTable
        ' The task is created but not started, so the detail query only runs when a header row
        ' exists. The lambda writes into the local DT_Detalle, which is why the task must be
        ' waited on before that table is used.
        Dim TaskFacturaElectronica As New Task(Sub() DT_Detalle = New SentDevolucion.Devolucion().verificarDevolucionesConAfecta(New Object() {TxtCodventa.Text}))

        If dtMoverVentas.Rows.Count > 0 Then

            ' The detail query runs in parallel with the electronic-invoice query and with all the
            ' header filling below.
            TaskFacturaElectronica.Start()
            DT_facturaElectronica = sentfuncion.DatosVentaDE(TxtCodventa.Text)

            TxtCondicionVenta.Text = dtMoverVentas.Rows(0).Item("NUMCONDICION")
            TxtCondicionVenta.Tag = dtMoverVentas.Rows(0).Item("CODCONDICION")
            LblCondicionVenta.Text = dtMoverVentas.Rows(0).Item("DESCONDICION")
            LblFecgra.Text = dtMoverVentas.Rows(0).Item("HORAFECGRA")

            TxtCliente.Text = dtMoverVentas.Rows(0).Item("NUMCLIENTE")
            TxtCliente.Tag = dtMoverVentas.Rows(0).Item("CODCLIENTE")
            LblCliente.Text = dtMoverVentas.Rows(0).Item("NOMBRECLIENTE")

            TxtTipoComprobante.Text = dtMoverVentas.Rows(0).Item("NUMTIPOCOMPRO")
            TxtTipoComprobante.Tag = dtMoverVentas.Rows(0).Item("CODCOMPROBANTE")
            LblTipoComprobante.Text = dtMoverVentas.Rows(0).Item("DESCOMPROBANTE")

            TxtNumVenta.Text = dtMoverVentas.Rows(0).Item("NUMVENTA").ToString.Trim
            TxtFechaVenta.Text = dtMoverVentas.Rows(0).Item("FECHAVENTA")
            TxtMonedaPrincipal.Text = dtMoverVentas.Rows(0).Item("NUMMONEDA")

            TxtMonedaPrincipal.Tag = dtMoverVentas.Rows(0).Item("CODMONEDA")
            LblMonedaPrincipal.Tag = dtMoverVentas.Rows(0).Item("DESMONEDA")

            TxtVendedor.Tag = dtMoverVentas.Rows(0).Item("CODVENDEDOR")
            TxtVendedor.Text = dtMoverVentas.Rows(0).Item("NUMVENDEDOR")
            LblVendedor.Text = dtMoverVentas.Rows(0).Item("DESVENDEDOR")

            ' A temporary TxtMoneda control formats CONSULTA to 2 decimals. When that value is
            ' nonzero it is prefixed to the vendor label, for example "150.00-" followed by the
            ' vendor description, and kept in CONSULTADESC.
            Dim TxtMonedaConsulta As New TxtMoneda.TxtMoneda
            TxtMonedaConsulta.TxtMonedaDecimales = 2
            TxtMonedaConsulta.TextoSQL(dtMoverVentas.Rows(0).Item("CONSULTA"))
            If TxtMonedaConsulta.Text <> 0 Then
                LblVendedor.Text = TxtMonedaConsulta.Text + "-" + dtMoverVentas.Rows(0).Item("DESVENDEDOR")
                CONSULTADESC = TxtMonedaConsulta.Text
            End If


            TextBox8.Text = dtMoverVentas.Rows(0).Item("ESTADO")

            TxtCotizacion1.Text = dtMoverVentas.Rows(0).Item("COTIZACION1")
            TxtCotizacion2.Text = dtMoverVentas.Rows(0).Item("COTIZACION2")

            TxtSubTotalExenta.Text = dtMoverVentas.Rows(0).Item("TOTALEXENTA")
            TxtSubTotalGravada.Text = dtMoverVentas.Rows(0).Item("TOTALGRAVADA")


            TxtTotalDescuento.Text = dtMoverVentas.Rows(0).Item("TOTALIVA")
            TxtTipoventa.Text = dtMoverVentas.Rows(0).Item("TIPOVENTA")
            ' These run after the currency code and the exchange rates have been loaded into their
            ' controls.
            DecimalMoneda()
            DecimalCotizacion()
            ModalidadPago = dtMoverVentas.Rows(0).Item("MODALIDADPAGO")
            TxtDescuento.Text = dtMoverVentas.Rows(0).Item("PORCENTAJEDESCUENTO")

            TxtSucursal.Text = dtMoverVentas.Rows(0).Item("NUMSUCURSAL")
            TxtSucursal.Tag = dtMoverVentas.Rows(0).Item("CODSUCURSAL")
            LblSucursal.Tag = dtMoverVentas.Rows(0).Item("DESSUCURSAL")

            TxtPresupuestoCompro.Text = dtMoverVentas.Rows(0).Item("NUMCOMPROPRESU")
            TxtPresupuesto.Text = dtMoverVentas.Rows(0).Item("NUMPRESUPUESTO")
            TxtObra.Tag = dtMoverVentas.Rows(0).Item("CODOBRA")
            TxtObra.Text = dtMoverVentas.Rows(0).Item("NUMOBRA")
            LblObra.Text = dtMoverVentas.Rows(0).Item("DESOBRA")

            LblNroPresupuesto.Text = TxtPresupuestoCompro.Text
            ' Joins the two budget numbers with a space, for example "001" and "25" become "001
            ' 25".
            LblNroPresupuesto.Text = LblNroPresupuesto.Text.Trim + " " + TxtPresupuesto.Text.Trim

            Label36.Text = dtMoverVentas.Rows(0).Item("USUARIO")

            TxtCondicionPago.Tag = dtMoverVentas.Rows(0).Item("CONDICIONVENTA")
            TxtCondicionPago.Text = dtMoverVentas.Rows(0).Item("NUMFORCOBRO")
            LblCondicionPago.Text = dtMoverVentas.Rows(0).Item("DESFORCOBRO")

            Txt_Transaccion.Tag = dtMoverVentas.Rows(0).Item("CODTIPOTRANSACCION")
            Txt_Transaccion.Text = dtMoverVentas.Rows(0).Item("NUMTIPOTRANSACCION")
            LblTipoTransaccion.Text = dtMoverVentas.Rows(0).Item("DESTIPOTRANSACCION")

            'FORMATO DE MONEDA

            TxtCotizacion1.TextoSQL(TxtCotizacion1.Text)
            TxtCotizacion2.TextoSQL(TxtCotizacion2.Text)
            TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)
            TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)
            ' TxtTotal, TxtTotalIva and TxtTotalFactura get no value from the header row; their
            ' current contents are just reformatted.
            TxtTotal.TextoSQL(TxtTotal.Text)
            TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)
            TxtTotalIva.TextoSQL(TxtTotalIva.Text)
            TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)
            TxtDescuento.TextoSQL(TxtDescuento.Text)

            ' The counter must be reset here because CargaFacturaCobrar only increments it. Any
            ' installment row checks RadioButton2; none checks RadioButton1.
            cuentacuota = 0
            CargaFacturaCobrar()
            If cuentacuota > 0 Then
                RadioButton1.Checked = False
                RadioButton2.Checked = True
            Else
                RadioButton1.Checked = True
                RadioButton2.Checked = False
            End If

            IvaPredeterminado()
            'SaldoCliente 2023'
            Saldocliente()


            ' ABRO EL DE FACTURA ELECTRONICO  --- LinkLblFacturaDE.Tag

            If DT_facturaElectronica.Rows.Count > 0 Then
                ' Checks only the first row. Any DBNull column gives "(Verificar)" and stops the
                ' loop. Otherwise, if column 1 reads "RECHAZADO" in any letter case, the text
                ' becomes "(Rechazado)". A later null column still overrides it: with column 1
                ' "Rechazado" and column 4 null, the loop ends on "(Verificar)".
                LinkLblFacturaDE.Visible = True
                LinkLblFacturaDE.Text = "Datos Factura Electrónica (OK)"
                For n As Integer = 0 To DT_facturaElectronica.Columns.Count - 1
                    If IsDBNull(DT_facturaElectronica.Rows(0).Item(n)) Then
                        LinkLblFacturaDE.Text = "Datos Factura Electrónica (Verificar)"
                        Exit For
                    Else
                        If (DT_facturaElectronica.Rows(0).Item(1).ToString.ToUpper = "RECHAZADO") Then
                            LinkLblFacturaDE.Text = "Datos Factura Electrónica (Rechazado)"
                        End If
                    End If

                Next
            Else
                LinkLblFacturaDE.Visible = False
            End If

            ' The table is kept on the link even when it is empty, so it can be read back later
            ' from the control.
            LinkLblFacturaDE.Tag = DT_facturaElectronica
            ' Blocks until the detail query has assigned DT_Detalle; an exception thrown inside
            ' the task surfaces here as an AggregateException.
            TaskFacturaElectronica.Wait()
            CargarDetalle(DT_Detalle)

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the installment grid from the reader for the current sale. Each row is staged in
    ''' TxtMoneda16, TxtMoneda13 and TextBox25, then appended by MakeDataSetCobranza. The first
    ''' row's due date is kept in fechaPV. Callers must zero cuentacuota first.
    ''' </summary>
    Public Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet
        Dim DR_comprobante As SqlDataReader
        DR_comprobante = sentVentas.drfaccob(Val(TxtCodventa.Text))
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            While DR_comprobante.Read()
                TxtMoneda16.Text = DR_comprobante.Item("cuota")
                TxtMoneda13.Text = DR_comprobante.Item("importe")
                TextBox25.Text = DR_comprobante.Item("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                If cuentacuota = 1 Then fechaPV = TextBox25.Text
                MakeDataSetCobranza()
            End While
        Finally
            ' The reader is closed and the grid style applied even if reading a row fails; a
            ' failure inside drfaccob happens before the Try and skips both.
            DR_comprobante.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub

    ''' <summary>
    ''' Pushes each row of _DT through the detail entry controls, appends it with
    ''' MakeDataSetVistaSet, then clears the controls for the next row. The grid is bound and moved
    ''' to its last row afterwards, even if a row fails.
    ''' </summary>
    Public Sub CargarDetalle(ByRef _DT As DataTable)
        'Cargar Detalle
        Dim preciodetalle As Decimal
        Dim Cantidaddetalle As Decimal
        LimpiarDetalle()
        MakeTable()
        Try
            For Each DR_Detalle As DataRow In _DT.Rows

                TxtProducto.Text = DR_Detalle.Item("CODIGOBARRA")
                TxtProductoDescripcion.Text = DR_Detalle.Item("DESPRODUCTO")
                TxtCantidad.TextoSQL(DR_Detalle.Item("CANTIDADVENTA"))
                TxtCantidad.TextoSQL(DR_Detalle.Item("CANTIDADVENTA"))

                TxtObservacion.Text = DR_Detalle.Item("OBSERVACION")
                Cantidaddetalle = TxtCantidad.Text
                ' The price is rounded to DecimalesSet2 decimals before it is multiplied, so the
                ' line amount uses the rounded price.
                TxtProductoPrecio.Text = sentfuncion.AjusteDecimalesString(DR_Detalle.Item("PRECIOVENTABRUTO"), DecimalesSet2)
                preciodetalle = TxtProductoPrecio.Text
                ' A line with iva above zero goes to the taxed column, otherwise to the exempt
                ' column. For example, price 10000 and quantity 3 give 30000 taxed and 0 exempt
                ' when iva is 10, and 30000 exempt and 0 taxed when iva is 0.
                If (DR_Detalle.Item("iva") > 0) Then
                    TxtDetalleExenta.Text = 0
                    TxtDetalleGravada.TextoSQL(preciodetalle * Cantidaddetalle)
                Else
                    TxtDetalleExenta.TextoSQL(preciodetalle * Cantidaddetalle)
                    TxtDetalleGravada.Text = 0

                End If

                TxtProductoDescripcion.Tag = DR_Detalle.Item("codmoneda")
                TxtMoneda18.TextoSQL(DR_Detalle.Item("costoultimo"))   'Costo'
                TxtMoneda19.TextoSQL(DR_Detalle.Item("IVA"))
                TxtMoneda21.TextoSQL(DR_Detalle.Item("DESC"))
                ' No column feeds TxtMoneda23; its current text is only reformatted.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(DR_Detalle.Item("COHEFICIENTE")) 'Cohe
                TxtMoneda30.TextoSQL(DR_Detalle.Item("costopp"))
                precioventalista = sentfuncion.AjusteDecimalesString(DR_Detalle.Item("PRECIOVENTABRUTO"), DecimalesSet2)
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSetVistaSet()
                LimpiarDetalle()
            Next
        Finally
            MakeDataStyleConColor()
            Try
                ' A nonzero row count converts to True. Setting the current cell to the last row
                ' scrolls the grid to the bottom. An empty table unbinds the grid and drops its
                ' styles.
                If detVentas.Rows.Count Then
                    DgDetalle.DataSource = detVentas
                    Dim PUltimo As Integer = detVentas.Rows.Count - 1
                    Dim curent As New DataGridCell(PUltimo, 0)
                    DgDetalle.CurrentCell = curent
                Else
                    DgDetalle.TableStyles.Clear()
                    DgDetalle.DataSource = Nothing
                End If
            Catch msg As Exception
                MsgBox(msg.ToString)
            End Try
        End Try
    End Sub

    Private Sub CmdNuevo_Click(sender As Object, e As EventArgs) Handles CmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub CmdGrabar_Click(sender As Object, e As EventArgs) Handles CmdGrabar.Click
        Grabar()
    End Sub

    Private Sub CmdCancelar_Click(sender As Object, e As EventArgs) Handles CmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub CmdEliminar_Click(sender As Object, e As EventArgs) Handles CmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub CmdPrimero_Click(sender As Object, e As EventArgs) Handles CmdPrimero.Click
        Primero()
    End Sub

    Private Sub CmdAnterior_Click(sender As Object, e As EventArgs) Handles CmdAnterior.Click
        Anterior()
    End Sub

    Private Sub CmdSiguiente_Click(sender As Object, e As EventArgs) Handles CmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub CmdUltimo_Click(sender As Object, e As EventArgs) Handles CmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub Volcar2_Click(sender As Object, e As EventArgs) Handles Volcar2.Click
        ' The request is carried as the text "linea" in TxtFocus, and focus is moved there;
        ' Nuevo2_Click uses the same pattern with "agregarNuevoDetalle()".
        TxtFocus.Text = "linea"
        TxtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(sender As Object, e As EventArgs) Handles Zoom2.Click
        Buscar()
        TxtProducto.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the selected detail line after a Yes in the confirmation dialog. Linea is 1-based,
    ''' so Linea 3 removes row index 2. When Linea equals Nothing, only the grid refresh at the end
    ''' runs.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim borrafila As Integer
        If Linea <> Nothing Then
            Dim mens As New frmMensaje
            mens.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            mens.ShowDialog()
            If mens.DialogResult = Windows.Forms.DialogResult.Yes Then

                borrafila = Me.Linea - 1
                Dim myDataSet As New DataSet
                ' Linea is cleared before the delete, so the selection is dropped even when the
                ' delete fails and only the message is shown.
                Me.Linea = Nothing
                Try
                    detVentas.Rows(borrafila).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                'corregir numero de linea
                For i As Integer = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(i)("Lin") = i + 1
                Next
                EstadoDetalle = 0
                MakeTotales2022()
                ' With no lines left, GroupBox2 and GroupBox7 are enabled again.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' On No, the grid row is unselected and input returns to the product box; the
                ' entry controls are cleared in both cases.
                DgDetalle.UnSelect(DgDetalle.CurrentRowIndex)
                TxtProducto.Focus()
            End If
            LimpiarDetalle()
            mens.Dispose()
        End If
        'mueve el grilla a la ultima linea
        If detVentas.Rows.Count Then
            DgDetalle.DataSource = detVentas
            Dim PUltimo As Integer = detVentas.Rows.Count - 1
            Dim curent As New DataGridCell(PUltimo, 0)
            DgDetalle.CurrentCell = curent
        Else
            DgDetalle.TableStyles.Clear()
            DgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Removes the last detail line without asking. Linea only gates the call and is then
    ''' overwritten with the row count, so 5 rows delete index 4.
    ''' </summary>
    Private Sub EliminarDetalle2()
        Dim borrafila As Integer
        If Me.Linea <> Nothing Then
            Me.Linea = detVentas.Rows.Count
            Dim myDataSet As New DataSet
            borrafila = Me.Linea - 1
            Me.Linea = Nothing
            Try
                detVentas.Rows(borrafila).Delete()
            Catch ex As Exception
                Mensaje("Seleccione una linea!")
            End Try
            'corregir numero de linea
            For i As Integer = 0 To detVentas.Rows.Count - 1
                detVentas.Rows(i)("Lin") = i + 1
            Next
            EstadoDetalle = 0
            MakeTotales2022()
            If detVentas.Rows.Count = 0 Then
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
                'For Pantalla  ---------
                TxtCliente.ReadOnly = False
            End If
            LimpiarDetalle()
        End If
        'mueve el grilla a la ultima linea
        If detVentas.Rows.Count Then
            DgDetalle.DataSource = detVentas
            Dim PUltimo As Integer = detVentas.Rows.Count - 1
            Dim curent As New DataGridCell(PUltimo, 0)
            DgDetalle.CurrentCell = curent
        Else
            DgDetalle.TableStyles.Clear()
            DgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' These six handlers swap image pairs on hover: moving over the "1" control shows its "2"
    ''' twin, and leaving the "2" control restores the "1" control.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(sender As Object, e As MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(sender As Object, e As EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(sender As Object, e As MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(sender As Object, e As EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(sender As Object, e As MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(sender As Object, e As EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    ''' <summary>
    ''' Each GotFocus/LostFocus pair below passes its control to MoverLinea, True on entering it and
    ''' False on leaving it.
    ''' </summary>
    Private Sub TextBox9_GotFocus(sender As Object, e As EventArgs) Handles TextBox20.GotFocus, TxtProducto.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(sender As Object, e As EventArgs) Handles TextBox21.GotFocus, TxtProductoDescripcion.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda3_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda28.GotFocus, TxtCantidad.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda4_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda29.GotFocus, TxtProductoPrecio.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda5_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda31.GotFocus, TxtDetalleExenta.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda6_GotFocus(sender As Object, e As EventArgs) Handles TxtMoneda32.GotFocus, TxtDetalleGravada.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(sender As Object, e As EventArgs) Handles TextBox20.LostFocus, TxtProducto.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(sender As Object, e As EventArgs) Handles TextBox21.LostFocus, TxtProductoDescripcion.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Txtmoneda3_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda28.LostFocus, TxtCantidad.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Txtmoneda4_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda29.LostFocus, TxtProductoPrecio.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Txtmoneda5_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda31.LostFocus, TxtDetalleExenta.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Txtmoneda6_LostFocus(sender As Object, e As EventArgs) Handles TxtMoneda32.LostFocus, TxtDetalleGravada.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click(sender As Object, e As EventArgs) Handles Nuevo2.Click
        TxtFocus.Text = "agregarNuevoDetalle()"
        TxtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(sender As Object, e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Key handling for the client number. Enter moves to the vendor. '*' opens the client lookup
    ''' only while the box is editable. '+' checks the typed number against CLIENTES for the current
    ''' company.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCliente.KeyPress
        Dim KeyAscii As Short = Strings.Asc(e.KeyChar)

        If InStr("0123456789-" & Chr(KeyAscii), Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then 'Enter
                TxtVendedor.Focus()
            End If
            If KeyAscii = 42 Then
                If TxtCliente.ReadOnly = False Then

                    ' The lookup lists "APELLIDO, NOMBRE", returns CODCLIENTE and NUMCLIENTE, and
                    ' also offers NUMCEDULA and RUC as search columns. A zero key from MdBuscador
                    ' means nothing was chosen.
                    MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "", "")
                    If MdBuscador.Campo_clave_tablas <> 0 Then
                        TxtCliente.Tag = MdBuscador.Campo_clave_tablas
                        TxtCliente.Text = MdBuscador.Campo_numero_tablas
                        LblCliente.Text = MdBuscador.Campo_descripcion_tablas
                    End If
                End If
                ' The '*' is always swallowed, so it never reaches the text box.
                e.Handled = True
            End If
        End If

        ' A nonzero code from Validar_Tabla loads the client with CargarCliente(1) and swallows
        ' the '+'. When no client is found, the '+' is typed into the box.
        If KeyAscii = 43 Then
            TxtCliente.Tag = sentfuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, Principal.EmpCodigo, True)
            If TxtCliente.Tag <> 0 Then
                CargarCliente(1)
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTipoComprobante.KeyPress
        Dim KeyAscii As Short = Strings.Asc(e.KeyChar)
        If KeyAscii = 13 Then 'Enter
            TxtNumVenta.Focus()
        End If

        If KeyAscii = 42 Then

            ' Lists only fiscal sales voucher types linked in DETPC to this machine's IP. Single
            ' quotes in the IP are doubled so the SQL literal stays intact. The filter ends at
            ' "T.CODEMPRESA = " and is passed to Buscar_Tabla_Ultimo as it stands.
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE T INNER JOIN DETPC D ON D.CODCOMPROBANTE = T.CODCOMPROBANTE", "DESCOMPROBANTE", "T.CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "T.FISCAL = 1 AND T.VENTAS = 1 AND D.IP = '" & Replace(Principal.IpMaquina, "'", "''") & "' AND T.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TxtTipoComprobante.Tag = MdBuscador.Campo_clave_tablas
                TxtTipoComprobante.Text = MdBuscador.Campo_numero_tablas
                LblTipoComprobante.Text = MdBuscador.Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtNumVenta.KeyPress
        Dim KeyAscii As Short = Strings.Asc(e.KeyChar)
        If KeyAscii = 13 Then 'Enter
            ' Enter goes to the budget number when its group is shown, otherwise to the client.
            If GroupPresupuesto.Visible = True Then
                TxtPresupuesto.Focus()
            Else
                TxtCliente.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtFechaVenta.KeyPress
        Dim KeyAscii As Short = Strings.Asc(e.KeyChar)
        ' Inserts the date separators automatically. A digit typed when the text has 2 or 5
        ' characters gets "/" appended first, so typing 12052023 gives "12/05/2023".
        If KeyAscii >= 48 And KeyAscii <= 57 And (TxtFechaVenta.Text.Length = 2 Or TxtFechaVenta.Text.Length = 5) Then
            TxtFechaVenta.AppendText("/")
        End If

        If KeyAscii = 13 Then 'Enter
            TxtPresupuesto.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCotizacion1.KeyPress
        Dim KeyAscii As Short = Strings.Asc(e.KeyChar)
        ' Enter moves along the chain from the first exchange rate to the second and then to the
        ' vendor.
        If KeyAscii = 13 Then 'Enter
            TxtCotizacion2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCotizacion2.KeyPress
        Dim KeyAscii As Short = Strings.Asc(e.KeyChar)
        If KeyAscii = 13 Then 'Enter
            TxtVendedor.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' '*' opens the product search only while saving is enabled and is swallowed either way. Enter
    ''' moves on to the quantity only when a product code has been typed.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress, TxtProducto.KeyPress
        Dim KeyAscii As Short = Strings.Asc(e.KeyChar)
        If KeyAscii = 42 Then
            If CmdGrabar.Enabled = True Then
                BuscarProductos()
            End If
            e.Handled = True
        End If

        If KeyAscii = 13 Then 'Enter
            If Not TxtProducto.Text = "" Then
                TxtCantidad.Focus()
            End If
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace

' Loads a stored sale into the sales form and handles its buttons and keystrokes.
' AsignarDataBindsBuscar reads the sale header and starts a background task that fetches the
' detail lines. It then fills the header controls and calls CargaFacturaCobrar to rebuild the
' installment table. Only after the task finishes does it call CargarDetalle, which rebuilds
' detVentas one row at a time through the detail entry controls. The toolbar, hover-image, focus
' and key handlers share form state such as detVentas, Linea, cuentacuota and the Campo_*_tablas
' lookup results.
Option Compare Text

Imports stock.Funciones.sentfuncion
Imports System.Math
Imports System.Data.SqlClient
Imports TextBox = TxtMoneda.TxtMoneda
Imports ListView = System.Windows.Forms.ListView
Imports System.Threading.Thread

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The sale key comes from TxtCodventa and the company from Principal.EmpCodigo, and only the
    ''' first row of the header table is read. When the query returns no rows, the form is left as
    ''' it was and the detail task is never started.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        dtMoverVentas.Dispose()
        dtMoverVentas.Clear()
        Dim DTCompletoDetalle As DataTable
        dtMoverVentas = sentVentas.DTRecorrerDescripcion(Val(TxtCodventa.Text.Trim), Principal.EmpCodigo)
        DTCompletoDetalle = New DataTable
        Dim DTDatosDE As New DataTable
        Dim Tarea As Task
        ' The task is created here but not yet started. Its lambda assigns the result of
        ' CargarDetalleTask to the captured local DTCompletoDetalle, so the detail query runs
        ' while the header fields below are being filled.
        Tarea = New Task(Sub() DTCompletoDetalle = CargarDetalleTask())

        If dtMoverVentas.Rows.Count > 0 Then
            Tarea.Start()
            ' The row count of this electronic-document table decides further down whether
            ' LinkLblFacturaDE is shown.
            DTDatosDE = sentfuncion.DatosVentaDE(TxtCodventa.Text)
            ' Each lookup field follows the same pattern: Text gets the number the user sees, Tag
            ' gets the internal code and the matching label gets the description.
            TxtCondicionVenta.Text = dtMoverVentas.Rows(0).Item("NUMCONDICION")
            TxtCondicionVenta.Tag = dtMoverVentas.Rows(0).Item("CODCONDICION")
            LblCondicionVenta.Text = dtMoverVentas.Rows(0).Item("DESCONDICION")
            '**************************************
            LblFecgra.Text = dtMoverVentas.Rows(0).Item("HORAFECGRA")
            '**************************************
            TxtCliente.Text = dtMoverVentas.Rows(0).Item("NUMCLIENTE")
            TxtCliente.Tag = dtMoverVentas.Rows(0).Item("CODCLIENTE")
            LblCliente.Text = dtMoverVentas.Rows(0).Item("NOMBRECLIENTE")
            '**************************************
            TxtTipoComprobante.Text = dtMoverVentas.Rows(0).Item("NUMTIPOCOMPRO")
            TxtTipoComprobante.Tag = dtMoverVentas.Rows(0).Item("CODCOMPROBANTE")
            LblTipoComprobante.Text = dtMoverVentas.Rows(0).Item("DESCOMPROBANTE")
            '*************************************
            TxtNumVenta.Text = dtMoverVentas.Rows(0).Item("NUMVENTA").ToString.Trim
            TxtFechaVenta.Text = dtMoverVentas.Rows(0).Item("FECHAVENTA")
            TxtMonedaPrincipal.Text = dtMoverVentas.Rows(0).Item("NUMMONEDA")
            TxtMonedaPrincipal.Tag = dtMoverVentas.Rows(0).Item("CODMONEDA")
            LblMonedaPrincipal.Tag = dtMoverVentas.Rows(0).Item("DESMONEDA")
            TxtVendedor.Tag = dtMoverVentas.Rows(0).Item("CODVENDEDOR")
            TxtVendedor.Text = dtMoverVentas.Rows(0).Item("NUMVENDEDOR")
            LblVendedor.Text = dtMoverVentas.Rows(0).Item("DESVENDEDOR")
            ' A throwaway TxtMoneda set to two decimals formats the CONSULTA value. A nonzero
            ' result is placed in front of the seller description and also kept in CONSULTADESC.
            Dim mtxt As New TextBox
            mtxt.TxtMonedaDecimales() = 2
            mtxt.TextoSQL(dtMoverVentas.Rows(0).Item("CONSULTA"))
            If mtxt.Text <> 0 Then
                LblVendedor.Text = mtxt.Text + "-" + dtMoverVentas.Rows(0).Item("DESVENDEDOR")
                CONSULTADESC = mtxt.Text
            End If
            TextBox8.Text = dtMoverVentas.Rows(0).Item("ESTADO")
            TxtCotizacion1.Text = dtMoverVentas.Rows(0).Item("COTIZACION1")
            TxtCotizacion2.Text = dtMoverVentas.Rows(0).Item("COTIZACION2")
            TxtSubTotalExenta.Text = dtMoverVentas.Rows(0).Item("TOTALEXENTA")
            TxtSubTotalGravada.Text = dtMoverVentas.Rows(0).Item("TOTALGRAVADA")
            TxtTotalDescuento.Text = dtMoverVentas.Rows(0).Item("TOTALIVA")
            TxtTipoventa.Text = dtMoverVentas.Rows(0).Item("TIPOVENTA")

            'Carga los vectores cotizacion, cotizacionmoneda y Decimales
            DecimalMoneda()
            DecimalCotizacion()

            ModalidadPago = dtMoverVentas.Rows(0).Item("MODALIDADPAGO")
            TxtDescuento.Text = dtMoverVentas.Rows(0).Item("PORCENTAJEDESCUENTO")
            PorcentajeAnticipo = dtMoverVentas.Rows(0).Item("PORCENTAJE_ANTICIPO")
            TxtDirEnvio.Text = dtMoverVentas.Rows(0).Item("DIRENVIO")

            TxtSucursal.Text = dtMoverVentas.Rows(0).Item("NUMSUCURSAL")
            TxtSucursal.Tag = dtMoverVentas.Rows(0).Item("CODSUCURSAL")
            LblSucursal.Tag = dtMoverVentas.Rows(0).Item("DESSUCURSAL")
            TxtPresupuestoCompro.Text = dtMoverVentas.Rows(0).Item("NUMCOMPROPRESU")
            TxtPresupuesto.Text = dtMoverVentas.Rows(0).Item("NUMPRESUPUESTO")

            TxtObra.Tag = dtMoverVentas.Rows(0).Item("CODOBRA")
            TxtObra.Text = dtMoverVentas.Rows(0).Item("NUMOBRA")
            LblObra.Text = dtMoverVentas.Rows(0).Item("DESOBRA")

            LblNroPresupuesto.Text = TxtPresupuestoCompro.Text
            LblNroPresupuesto.Text = LblNroPresupuesto.Text.Trim + " " + TxtPresupuesto.Text.Trim
            Label36.Text = dtMoverVentas.Rows(0).Item("USUARIO")

            TxtCondicionPago.Tag = dtMoverVentas.Rows(0).Item("CONDICIONVENTA")
            TxtCondicionPago.Text = dtMoverVentas.Rows(0).Item("NUMFORCOBRO")
            LblCondicionPago.Text = dtMoverVentas.Rows(0).Item("DESFORCOBRO")

            Txt_Transaccion.Tag = dtMoverVentas.Rows(0).Item("CODTIPOTRANSACCION")
            Txt_Transaccion.Text = dtMoverVentas.Rows(0).Item("NUMTIPOTRANSACCION")
            LblTipoTransaccion.Text = dtMoverVentas.Rows(0).Item("DESTIPOTRANSACCION")

            ' The values just copied from the row are passed back through TextoSQL so each control
            ' shows them in its own number format. TxtTotal, TxtTotalIva and TxtTotalFactura are
            ' not set from this row, so they are reformatted from whatever they already hold.
            TxtCotizacion1.TextoSQL(TxtCotizacion1.Text)
            TxtCotizacion2.TextoSQL(TxtCotizacion2.Text)
            TxtSubTotalExenta.TextoSQL(TxtSubTotalExenta.Text)
            TxtSubTotalGravada.TextoSQL(TxtSubTotalGravada.Text)
            TxtTotal.TextoSQL(TxtTotal.Text)
            TxtTotalDescuento.TextoSQL(TxtTotalDescuento.Text)
            TxtTotalIva.TextoSQL(TxtTotalIva.Text)
            TxtTotalFactura.TextoSQL(TxtTotalFactura.Text)
            TxtDescuento.TextoSQL(TxtDescuento.Text)
            ' CargaFacturaCobrar only adds one per installment read, so the counter has to be
            ' reset first. With one or more installments RadioButton2 is checked; with none,
            ' RadioButton1 is checked.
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
            Saldocliente()

            If DTDatosDE.Rows.Count > 0 Then
                LinkLblFacturaDE.Visible = True
                ' The status text comes from the electronic invoicing data source, looked up by
                ' the numeric sale code.
                LinkLblFacturaDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(TxtCodventa.Text.Trim), FacturacionElectronica.VentaDE.getDatosTabla)
            Else
                LinkLblFacturaDE.Visible = False
            End If
            ' The table is stored in the link's Tag even when it is empty, so whoever reads the
            ' link always finds a DataTable.
            LinkLblFacturaDE.Tag = DTDatosDE
            ' Wait blocks the UI thread until the detail query has finished. Without it,
            ' CargarDetalle would receive the empty table created above. An exception thrown
            ' inside the task surfaces here.
            Tarea.Wait()
            CargarDetalle(DTCompletoDetalle)
            ' Totals are recomputed from the detVentas rows that CargarDetalle has just built.
            MakeTotales2022()
        End If
    End Sub

    ''' <summary>
    ''' Reads the sale's installments through a SqlDataReader. Each row's cuota, importe and
    ''' vencimiento are written into entry controls and then appended by MakeDataSetCobranza. The
    ''' Finally block closes the reader and applies the grid style even when a read fails.
    ''' </summary>
    Sub CargaFacturaCobrar()
        myDataSet2 = New DataSet
        Dim Drc As SqlDataReader
        Drc = sentVentas.drfaccob(Val(TxtCodventa.Text))
        ' The payment table is cleared and rebuilt before reading, so installments from a
        ' previously shown sale do not stay in it.
        LimpiaFormaPago()
        MakeTableFpago()
        Try
            Do While Drc.Read
                TxtMoneda16.Text = Drc("cuota")
                TxtMoneda13.Text = Drc("importe")
                TextBox25.Text = Drc("vencimiento")
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                ' Only the first installment read sets fechaPV; e.g. with three installments,
                ' fechaPV keeps the due date of the first one.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()
            Loop
        Finally
            Drc.Close()
            MakeDataStyleCobranza()
        End Try
    End Sub

    ''' <summary>
    ''' Every DataRow is pushed through the same detail entry controls a user would type into.
    ''' MakeDataSetVistaSet then appends it to detVentas, and LimpiarDetalle clears the controls
    ''' before the next row. The table is passed ByRef but is not reassigned here.
    ''' </summary>
    Sub CargarDetalle(ByRef _DT As DataTable)
        LimpiarDetalle()
        MakeTable()
        Dim cantidad, precio As Decimal
        With _DT
            For Each mRow As DataRow In _DT.Rows 'Me devuelve la cantidad de filas
                'Carga dato de la base de datos al new grid
                TxtProducto.Text = mRow.Item("CODIGOBARRA")
                TxtProductoDescripcion.Text = mRow.Item("DESPRODUCTO")
                TxtCantidad.TextoSQL(mRow.Item("CANTIDADVENTA"))
                TxtCantidad.TextoSQL(mRow.Item("CANTIDADVENTA"))
                TxtObservacion.Text = mRow.Item("OBSERVACION")
                cantidad = TxtCantidad.Text
                ' The price is rounded to DecimalesSet2 decimals and read back into precio, so the
                ' line amount is computed from the rounded price.
                TxtProductoPrecio.Text = AjusteDecimalesString(mRow.Item("PRECIOVENTABRUTO"), DecimalesSet2)
                precio = TxtProductoPrecio.Text
                ' The whole line amount goes to one side only: when iva is above zero it is
                ' gravada, otherwise exenta. For example, quantity 3 at price 10 gives gravada 30
                ' and exenta 0 when iva is 10, and exenta 30 and gravada 0 when iva is 0.
                If mRow.Item("iva") > 0 Then     ' Valida si lo escrito en el check es igual a lo cargado en la fila del grid
                    TxtDetalleExenta.Text = 0
                    TxtDetalleGravada.TextoSQL(precio * cantidad)
                Else
                    TxtDetalleExenta.TextoSQL(precio * cantidad)
                    TxtDetalleGravada.Text = 0
                End If
                TxtProductoDescripcion.Tag = mRow.Item("codmoneda")
                TxtMoneda18.TextoSQL(mRow.Item("costoultimo"))
                TxtMoneda19.TextoSQL(mRow.Item("IVA"))
                TxtMoneda21.TextoSQL(mRow.Item("DESC"))
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(mRow.Item("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(mRow.Item("costopp"))
                ' precioventalista keeps the same rounded list price; the two calls that follow
                ' then set decimals and exchange rate for the product's currency, which is held in
                ' TxtProductoDescripcion.Tag.
                precioventalista = AjusteDecimalesString(mRow.Item("PRECIOVENTABRUTO"), DecimalesSet2)
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSetVistaSet()
                LimpiarDetalle()
            Next
        End With
        MakeDataStyleConColor()
        'Coloca las entrada en el grid
        Try
            ' When rows exist, the grid is bound and the cursor is put on the last row; with 4
            ' rows, row index 3 becomes current. When there are none, the styles and data source
            ' are removed so no empty styled grid is left.
            If detVentas.Rows.Count <> 0 Then
                DgDetalle.DataSource() = detVentas
                Dim LineaSeleccionada As Integer = detVentas.Rows.Count - 1
                Dim LineaActual As System.Windows.Forms.DataGridCell
                LineaActual = New System.Windows.Forms.DataGridCell(LineaSeleccionada, 0)
                DgDetalle.CurrentCell = LineaActual
            Else
                DgDetalle.TableStyles.Clear()
                DgDetalle.DataSource = Nothing
            End If
        Catch ex As Exception
            ' Grid errors are shown in a message box instead of being passed up, so the sale still
            ' finishes loading.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button just calls the form method of the same name, which holds the actual
    ''' logic.
    ''' </summary>
    Private Sub CmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub CmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGrabar.Click
        Grabar()
    End Sub

    Private Sub CmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub CmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub CmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrimero.Click
        Primero()
    End Sub

    Private Sub CmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAnterior.Click
        Anterior()
    End Sub

    Private Sub CmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSiguiente.Click
        Siguiente()
    End Sub


    Private Sub CmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUltimo.Click
        Ultimo()
    End Sub

    ''' <summary>
    ''' Volcar2 talks to TxtFocus through its text. It stores the word "linea" and then gives
    ''' TxtFocus focus, so the code that reacts to that focus can tell which action was requested.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        TxtFocus.Text = "linea"
        TxtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        ' After the search, focus goes back to the product code so entry can carry on.
        Buscar()
        TxtProducto.Focus()
    End Sub

    ''Funcion que elimina lineas del grid
    Private Sub EliminarDetalle()
        If Linea = 0 Then
        Else
            Dim VentanaMensaje As New frmMensaje
            VentanaMensaje.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            VentanaMensaje.ShowDialog()
            If VentanaMensaje.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim DataSet1 As New DataSet
                Dim Auxiliar As Integer
                Auxiliar = Linea - 1
                Linea = 0
                Try
                    ' A failed delete only shows a message; the renumbering, totals and refresh
                    ' still run.
                    detVentas.Rows(Auxiliar).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                ' En la siguiente linea se actualiza el juego de datos detalle y Actualiza la variable que indica la cantidad de filas
                For Auxiliar = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(Auxiliar).Item("Lin") = Auxiliar + 1
                Next Auxiliar
                EstadoDetalle = 0
                MakeTotales2022()
                ' Once the last line has been removed, GroupBox2 and GroupBox7 become editable
                ' again.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' On any answer other than Yes, the grid row is unselected and no data changes.
                DgDetalle.UnSelect(DgDetalle.CurrentRowIndex)
                TxtProducto.Focus()
            End If
            LimpiarDetalle()
            VentanaMensaje.Dispose()
        End If
        ' The same refresh as at the end of CargarDetalle: select the last row, or clear the grid
        ' when it is empty.
        If detVentas.Rows.Count <> 0 Then
            DgDetalle.DataSource() = detVentas
            Dim LineaSeleccionada As Integer = detVentas.Rows.Count - 1
            Dim LineaActual As System.Windows.Forms.DataGridCell
            LineaActual = New System.Windows.Forms.DataGridCell(LineaSeleccionada, 0)
            DgDetalle.CurrentCell = LineaActual
        Else
            DgDetalle.TableStyles.Clear()
            DgDetalle.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Deletes without asking and always removes the last row, whatever line Linea pointed to, as
    ''' long as Linea is not zero. With 5 rows and Linea 2, Linea becomes 5 and row index 4 is
    ''' deleted.
    ''' </summary>
    Private Sub EliminarDetalle2()
        If Linea = 0 Then
        Else
            Linea = detVentas.Rows.Count
            Dim DataSet1 As New DataSet
            Dim Auxiliar As Integer
            Auxiliar = Linea - 1
            Linea = 0
            Try
                detVentas.Rows(Auxiliar).Delete()
            Catch ex As Exception
                Mensaje("Seleccione una linea!")
            End Try
            ' En la siguiente linea se actualiza el juego de datos detalle y Actualiza la variable que indica la cantidad de filas
            For Auxiliar = 0 To detVentas.Rows.Count - 1
                detVentas.Rows(Auxiliar).Item("Lin") = Auxiliar + 1
            Next Auxiliar
            EstadoDetalle = 0
            MakeTotales2022()
            If detVentas.Rows.Count = 0 Then
                GroupBox2.Enabled = True
                GroupBox7.Enabled = True
                ' Unlike EliminarDetalle, emptying the grid here also lets the client be edited
                ' again.
                TxtCliente.ReadOnly = False
            End If
            LimpiarDetalle()
        End If
        If detVentas.Rows.Count <> 0 Then
            DgDetalle.DataSource() = detVentas
            Dim LineaSeleccionada As Integer = detVentas.Rows.Count - 1
            Dim LineaActual As System.Windows.Forms.DataGridCell
            LineaActual = New System.Windows.Forms.DataGridCell(LineaSeleccionada, 0)
            DgDetalle.CurrentCell = LineaActual
        Else
            DgDetalle.TableStyles.Clear()
            DgDetalle.DataSource = Nothing
        End If
    End Sub

    ''Funciones que se llaman desde el evento Mouse Move de los botones 
    ''que tienen dos imagenes
    Private Sub Nuevo1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        ' Each button is a pair of controls. Moving over the normal image hides it and shows the
        ' highlighted one, and leaving the highlighted one swaps them back. For this reason clicks
        ' are handled on the "2" controls.
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub
    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    'Detalle
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.GotFocus, TxtProducto.GotFocus
        ' Each detail entry control shares these handlers with a twin control. Entering passes
        ' True to MoverLinea and leaving passes False.
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.GotFocus, TxtProductoDescripcion.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda28.GotFocus, TxtCantidad.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.GotFocus, TxtProductoPrecio.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda31.GotFocus, TxtDetalleExenta.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub Txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda32.GotFocus, TxtDetalleGravada.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.LostFocus, TxtProducto.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.LostFocus, TxtProductoDescripcion.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda28.LostFocus, TxtCantidad.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.LostFocus, TxtProductoPrecio.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda31.LostFocus, TxtDetalleExenta.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda32.LostFocus, TxtDetalleGravada.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        ' Like Volcar2, this sends a command text through TxtFocus rather than calling the action
        ' directly.
        TxtFocus.Text = "agregarNuevoDetalle()"
        TxtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        ' The delete button uses the version that asks for confirmation.
        EliminarDetalle()
    End Sub


    '"****************************************"
    '"AREA DE ENCABEZADO"
    '"****************************************"

    'ENCABEZADO
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCliente.KeyPress
        ' KeySave works as a flag: it holds the key's character code, and setting it to zero makes
        ' the last line swallow the key. Enter (13) moves to the seller. An asterisk (42) opens
        ' the client lookup when the field is editable and is never typed. A plus sign (43)
        ' validates the typed number.
        Dim KeySave As Short
        KeySave = Asc(e.KeyChar)
        Dim compara As String = "0123456789-" + Chr(KeySave)
        If InStr(compara, Chr(KeySave), CompareMethod.Text) = 0 Then
            KeySave = 0
        Else
            If KeySave = 13 Then
                TxtVendedor.Focus()
            End If
            If KeySave = 42 Then
                If TxtCliente.ReadOnly = False Then
                    ' The lookup lists active clients, where a null status counts as zero, and the
                    ' company code is appended to the filter. It also offers searching by cédula
                    ' and RUC. Its results are read back from Campo_clave_tablas and its sibling
                    ' fields.
                    Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Clientes", "ISNULL(ESTADOCLIENTE,0) = 0 AND CODEMPRESA = ", "", "", "NUMCEDULA", "Cédula", "RUC", "Ruc", "", "", "", "", "", "")
                    ' A key of zero means the lookup was closed without picking a client, so the
                    ' fields keep their values.
                    If Not Campo_clave_tablas = 0 Then
                        TxtCliente.Tag = Campo_clave_tablas
                        TxtCliente.Text = Campo_numero_tablas
                        LblCliente.Text = Campo_descripcion_tablas
                    End If
                End If
                e.Handled = True
            End If
        End If
        If KeySave = 43 Then
            ' Validar_Tabla turns the typed client number into its code for the current company.
            ' Only a nonzero code loads the client, and in that case the plus key is swallowed.
            TxtCliente.Tag = Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, Principal.EmpCodigo, True)
            If TxtCliente.Tag <> 0 Then
                CargarCliente(1)
                KeySave = 0
            End If
        End If
        If KeySave = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves to the sale number. An asterisk opens the voucher-type lookup and is never
    ''' typed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTipoComprobante.KeyPress
        Dim KeySave As Short
        KeySave = Asc(e.KeyChar)
        If KeySave = 13 Then
            TxtNumVenta.Focus()
        End If
        If KeySave = 42 Then
            ' The lookup only offers fiscal sales voucher types that are linked through DETPC to
            ' this machine's IP address, within the current company.
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE T INNER JOIN DETPC D ON D.CODCOMPROBANTE = T.CODCOMPROBANTE", "DESCOMPROBANTE", "T.CODCOMPROBANTE", "NUMTIPOCOMPRO", "Comprobante", "T.FISCAL = 1 AND T.VENTAS = 1 AND D.IP = '" & Principal.IpMaquina & "' AND T.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TxtTipoComprobante.Tag = Campo_clave_tablas
                TxtTipoComprobante.Text = Campo_numero_tablas
                LblTipoComprobante.Text = Campo_descripcion_tablas
            End If
            KeySave = 0
        End If
        If KeySave = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtNumVenta.KeyPress
        Dim KeySave As Short
        KeySave = Asc(e.KeyChar)
        If KeySave = 13 Then
            ' Enter goes to the budget number only while the budget group is visible; otherwise it
            ' goes to the client.
            If GroupPresupuesto.Visible = True Then
                TxtPresupuesto.Focus()
            Else
                TxtCliente.Focus()
            End If
        End If
        If KeySave = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFechaVenta.KeyPress
        Dim KeySave As Short
        KeySave = Asc(e.KeyChar)
        ' A slash is appended automatically after the second and fifth characters when the key
        ' is a digit. Text "12" plus a digit becomes "12/" followed by that digit.
        If KeySave >= 48 And KeySave <= 57 And (TxtFechaVenta.Text.Length = 2 Or TxtFechaVenta.Text.Length = 5) Then TxtFechaVenta.AppendText("/")
        ' Enter leaves the date field for the budget number.
        If KeySave = 13 Then
            TxtPresupuesto.Focus()
        End If
        If KeySave = 0 Then e.Handled = True
    End Sub

    Private Sub TxtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCotizacion1.KeyPress
        Dim KeySave As Short
        KeySave = Asc(e.KeyChar)

        ' Enter moves along the header: first exchange rate, then second exchange rate, then
        ' seller.
        If KeySave = 13 Then
            TxtCotizacion2.Focus()
        End If
        If KeySave = 0 Then e.Handled = True
    End Sub


    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCotizacion2.KeyPress
        Dim KeySave As Short
        KeySave = Asc(e.KeyChar)

        If KeySave = 13 Then
            TxtVendedor.Focus()
        End If
        If KeySave = 0 Then e.Handled = True
    End Sub

    '"****************************************"
    '"AREA DE DETALLE"
    '"****************************************"

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress, TxtProducto.KeyPress
        Dim KeySave As Short
        KeySave = Asc(e.KeyChar)
        ' An asterisk opens the product search only while saving is enabled, and the asterisk is
        ' swallowed either way.
        If KeySave = 42 Then
            If CmdGrabar.Enabled = True Then
                BuscarProductos()
            End If
            e.Handled = True
        End If
        If KeySave = 13 Then
            ' Enter with a product code moves to the quantity, or straight to the price when the
            ' sale is an advance; with an empty code, focus stays put.
            If TxtProducto.Text <> "" Then
                If VentaAnticipo = False Then
                    TxtCantidad.Focus()
                Else
                    TxtProductoPrecio.Focus()
                End If
            End If
        End If
        If KeySave = 0 Then e.Handled = True

    End Sub

End Class
End Namespace

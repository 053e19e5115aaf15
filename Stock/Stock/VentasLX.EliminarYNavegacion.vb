' Supporting routines for the sales form: printing a negative-stock ticket, asking for seller
' confirmation, checking branch stock, computing the first due date, cancelling or deleting a
' sale, deleting a transfer, purging uncovered orders and browsing saved sales. Browsing shares
' dsRecorrer through the form's BindingContext. VerificarDatos reloads it only while CargarDatos
' is True and then clears the flag, so Cancelar and a successful Eliminar set CargarDatos to True
' to force a fresh list. AsignarDataBinds reads the current sale code from the browse set, fetches
' that sale's header into dsMoverVentas, fills the controls from it, and then reloads detail,
' receivables, VAT and customer balance.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the ticket printer name, checks that it exists on this machine, and then prints or
    ''' reports that nothing was printed.
    ''' </summary>
    Private Sub ImprimirTicketStockNegativo()
        Dim inf As New SentInformes.Informes
        ' A printer name already in nomImpresora2 is reused; the lookup runs only while it is
        ' empty.
        If nomImpresora2 = "" Then
            Try
                ' The lookup uses the voucher code, this machine's IP, company and branch. Any
                ' failure is silently ignored, leaving the name empty so the "not printed" branch
                ' runs.
                dr = sentdetpc.Ultimo(TextBox3.Tag, Principal.IpMaquina, EmpCodigo, SucCodigo)

                Try
                    ' Each row overwrites the name, so the last row read wins.
                    While (dr.Read())
                        nomImpresora2 = dr("impresora2")
                    End While
                Catch ex As Exception
                Finally
                    ' The Finally closes the shared reader even if a read throws, so later code
                    ' that reuses dr does not find it still open.
                    dr.Close()
                End Try

            Catch ex As Exception
            End Try
        End If
        ' The PrintDocument exists only to test the name through PrinterSettings.IsValid, which is
        ' False when no installed printer matches it. It is disposed right after the test.
        Dim Printer As New PrintDocument

        'verifica si la impresora existe
        Printer.PrinterSettings.PrinterName = nomImpresora2
        If Printer.PrinterSettings.IsValid = False Then
            Mensaje("La impresora especificada no es válida")
            ' Clearing the name here sends control to the "Comprobante no impreso" message instead
            ' of printing.
            nomImpresora2 = ""
        End If
        Printer.Dispose()
        '------------------------------------------------------------------
        If nomImpresora2 = "" Then
            Mensaje("Comprobante no impreso")
        Else
            puerto = Principal.puertoTicket
            ' The ticket receives the trimmed sale code from TextBox1.
            Call inf.ImprimirTicketStockNegativo(Principal.nomImpresora2, CStr(TextBox1.Text.Trim))

        End If
    End Sub


    ''' <summary>
    ''' Shows a modal warning that the sale must be saved with seller 1, and leaves the user's typed
    ''' answer in the shared field sino for the caller to test.
    ''' </summary>
    Private Sub ConfirmarVendedor()
        Dim MensajeSiNo As New frmMensajeSiNo
        sino = ""
        MensajeSiNo.TextBox19.Focus()
        MensajeSiNo.Text = "ADVERTENCIA "
        MensajeSiNo.Label35.Text = "ESTA VENTA DEBE SER GRABADA CON VENDEDOR Nº -- 1 -- "
        MensajeSiNo.Label1.Text = "--- CONFIRME ESTE CAMBIO ---"
        MensajeSiNo.ShowDialog()
        ' Trim and ToUpper normalize the answer, so " si" and "SI" compare the same.
        sino = MensajeSiNo.TextBox19.Text.Trim.ToUpper
        MensajeSiNo.Dispose()

    End Sub

    ''' <summary>
    ''' Walks every detail row, reads the product's stock in the selected branch, and stops at the
    ''' first row that fails while negative stock is disallowed.
    ''' </summary>
    Private Sub controltrans()

        Dim Total, Neto As Decimal
        Dim cantpedida As Decimal
        'Mientras no llegue a final de grilla
        For ii = 0 To detVentas.Rows.Count - 1

            ' Val turns the product code cell into a number; txtNumSucursal.Tag holds the branch
            ' code bound from CODSUCURSAL.
            dr = sentVentas.Producto_Sucursal(Val(detVentas.Rows(ii).Item("Codproducto")), txtNumSucursal.Tag)
            cantpedida = detVentas.Rows(ii).Item("Cantidad")
            'Mientras no llegue a final de grilla Detalle


            While (dr.Read())
                ' Total is the branch stock from the reader; cantpedida, Neto and the outer Total
                ' declaration do not affect the outcome.
                Total = dr("cantidad")

                ' The checks apply only when StockNegativo is 0. Otherwise each row's reader is
                ' read through without any message.
                If StockNegativo = 0 Then
                    ' Stock of zero or less is rejected whatever quantity was requested. For
                    ' example, stock 0 with quantity 1 fails.
                    If Total <= 0 Then
                        MsgBox("Exiten productos que no tienem existencia en esta Sucursal...Verifique!!!")
                        Me.TextBox9.Focus()
                        ' The reader is closed before leaving early, because the Close after the
                        ' loop is skipped by Exit Sub.
                        dr.Close()

                        Exit Sub
                    ElseIf detVentas.Rows(ii).Item("Cantidad") > Total Then
                        MsgBox("Exiten productos que no tienem existencia en esta Sucursal...Verifique!!!")
                        Me.TextBox9.Focus()
                        dr.Close()
                        Exit Sub
                    End If
                End If
            End While

            dr.Close()

        Next
    End Sub

    ''' <summary>
    ''' Derives the installment count and spacing from diasVencimiento, then shows the count and the
    ''' first due date counted from the sale date.
    ''' </summary>
    Private Sub PrimerVencimiento()
        frecuencia = 0
        cantidadcuotas = 0

        ' Terms of 30 days or fewer become a single due date that many days out, with zero
        ' installments. For example, 20 days gives frecuencia 20.
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0
        Else
            ' A term that is a whole multiple of 30 becomes monthly installments. For example, 90
            ' days gives 90 / 30 = 3, so frecuencia 30 and cantidadcuotas 3.
            cantidadcuotas = diasVencimiento / 30
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                ' When the quotient held in cantidadcuotas is not whole, the full term is used as
                ' one due date with zero installments.
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If
        End If
        ' NumericUpDown.Value throws ArgumentOutOfRangeException if the count is outside the
        ' control's Minimum to Maximum range.
        NumericUpDown1.Value = cantidadcuotas
        ' CDate requires TextBox5 to hold a parseable date, otherwise it throws. The first due
        ' date is the sale date plus frecuencia days, shown as text.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub
    ''' <summary>
    ''' Asks for confirmation and, on Yes, undoes pending discounts and authorizations, clears the
    ''' voucher and returns the form to its idle state.
    ''' </summary>
    Private Sub Cancelar()
        Dim Mensaje1 As New frmMensaje
        Mensaje1.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        ' Selecting cmdNo makes No the default, so pressing Enter does not cancel the voucher.
        Mensaje1.cmdNo.Select()
        Mensaje1.ShowDialog()
        If Mensaje1.DialogResult = Windows.Forms.DialogResult.Yes Then

            'DESMODIFICAR VENTAS CON DESCUENTO POR CONCEPTO 

            If sentdetpc.ModificarDescuento(EmpCodigo, TextBox4.Tag, TextBox1.Text, Me.TextBox5.Tag, 0, 0, UsuCodigo) Then
            Else
                ' The reset of the concept discounts (both values 0) is reported on failure, but
                ' cancellation goes on anyway.
                Mensaje("Ha ocurrido un error al tratar de modificar")

            End If

            'Si venia de venta por pedido, hay que limpiar la influencia
            If autorizavenci = 1 Or autorizalimi = 1 Then
                ' Authorizations for due date or credit limit are cleared for this machine,
                ' company, branch and user only when one of the two flags is 1.
                If Not sentautorizacion.Limpiar(IpMaquina, EmpCodigo, txtNumSucursal.Tag, UsuCodigo) Then
                    Mensaje("Ha ocurrido un error al tratar de modificar")
                End If
            End If
            detVentas.Clear()


            limpiar()
            limpiarDetalle()

            GroupBox2.Enabled = True
            GroupBox7.Enabled = True

            CheckBox1.Enabled = True
            HabilitarBotones()
            ' Setting CargarDatos makes the next VerificarDatos call reload the browse list.
            CargarDatos = True
            Me.cmdNuevo.Focus()

            HabilitarCliente(True)

        End If
        ' The literal "NULL" in SucCodigoPertenece means the user is not tied to one branch, so
        ' focus goes to the branch field; otherwise it goes to the voucher type. This runs whether
        ' or not the user confirmed.
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Focus()
        Else
            Me.TextBox3.Focus()
        End If

        Mensaje1.Dispose()

    End Sub
    ''' <summary>
    ''' Deletes the displayed sale only for UsuNivel 1, after a chain of checks in which the first
    ''' match blocks deletion and shows its own message.
    ''' </summary>
    Private Sub Eliminar()
        If UsuNivel = 1 Then
            'validar que no haya sido cobrada esta venta
            If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(Me.TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
            Else

                'validar que no haya sido generado el asiento de esta venta
                If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(Me.TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
                Else

                    ' The checks run in this order, so a sale that is both in Caja and in the
                    ' sales ledger reports only the Caja message.
                    If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(Me.TextBox1.Text) & " ") > 0 Then
                        Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
                    Else

                        ' A non-null CODCONVENTAS on the sale row is what marks it as posted to
                        ' the Libro de Ventas.
                        If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(Me.TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                            Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
                        Else
                            ' Validar_Tabla checks the same sale code scoped to the company, here
                            ' against the delivered-documents table.
                            If sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", TextBox1.Text, EmpCodigo, "") > 0 Then
                                Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")
                            Else

                                'validar que esta venta no tenga una devolucion
                                If sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", TextBox1.Text, EmpCodigo, "") > 0 Then
                                    Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")
                                Else
                                    'validar que no haya sido generado y enviado a la contabilidad
                                    If sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(Me.TextBox1.Text) & " ") > 0 Then
                                        Mensaje("Esta venta no se puede eliminar porque se encuentra integrado a la contabilidad, favor verificar")
                                    Else
                                        ' A cash closing found for the sale date in TextBox5
                                        ' (checked with "=") blocks deletion even when every
                                        ' earlier check passed.
                                        If Me.SentCierreCaja.VerificarCierreFecha(Principal.EmpCodigo, Me.TextBox5.Text, "=") = True Then
                                            Mensaje("Ya existe un cierre de caja para esta fecha, favor verificar")
                                        Else
                                            ' The sale's current ESTADO is read before the dialog
                                            ' and passed to eliminar along with the detail and
                                            ' collection tables.
                                            Dim estado As Long = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, EmpCodigo, "")
                                            Dim Mensaje1 As New frmMensaje
                                            Mensaje1.lblMensaje.Text = "Desea eliminar el Comprobante"
                                            Mensaje1.ShowDialog()
                                            If Mensaje1.DialogResult = Windows.Forms.DialogResult.Yes Then

                                                ' Besides the codes, eliminar receives the voucher
                                                ' number, voucher, currency and customer tags, three
                                                ' currency base values and the sale date.
                                                If sentVentas.eliminar(Val(Me.TextBox1.Text), txtNumSucursal.Tag, Me.detVentas, Me.detCobranza, UsuCodigo, EmpCodigo, TextBox4.Text, TextBox3.Tag, TextBox6.Tag, TextBox2.Tag, TxtMoneda12.TxtMonedaBase, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, estado, TextBox5.Text) Then
                                                    Mensaje("Registro eliminado correctamente")
                                                    limpiar()
                                                    ' After a successful delete, CargarDatos plus
                                                    ' VerificarDatos reload the browse list at once so
                                                    ' the deleted sale is no longer shown.
                                                    CargarDatos = True
                                                    VerificarDatos()
                                                    limpiarDetalle()
                                                Else
                                                    Mensaje("El registro no se ha eliminado")
                                                End If

                                            End If
                                            Mensaje1.Dispose()
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    End If
                End If
            End If
        Else
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            ' Exit Sub skips moving focus to cmdNuevo for users without permission.
            Exit Sub
        End If
        Me.cmdNuevo.Focus()
    End Sub


    ''' <summary>
    ''' Deletes the transfer identified by COD, unless an accounting entry already references it.
    ''' </summary>
    Public Sub EliminarTransferencia(ByVal COD)
        'verificar que exista la transferencia
        Dim NumeroDoc As String = ""
        ' The guard tests the form's CODTRANS field, not COD; when it is 0 nothing happens.
        If CODTRANS = 0 Then
            Exit Sub
        End If
        If Principal.funcion.Maximo("CODTRANSFERENCIA", "MOVIASIENTOMOVI WHERE CODTRANSFERENCIA = " & Val(COD) & " ") > 0 Then
            Mensaje("No se puede eliminar. Tiene generado el asiento correspondiente")
            Exit Sub
        Else
            ' Number, origin branch and destination branch come from three separate Maximo lookups
            ' on the same transfer row. The branches are stored in the fields sucorigen and
            ' sucdestino.
            NumeroDoc = sentFuncion.Maximo("NUMTRANSFERENCIA", "TRANFERENCIA WHERE CODTRANSFERENCIA = " & Val(COD) & " ")
            sucorigen = sentFuncion.Maximo("CODSUCURSAL", "TRANFERENCIA WHERE CODTRANSFERENCIA = " & Val(COD) & " ")
            sucdestino = sentFuncion.Maximo("SUCURSALDESTINO", "TRANFERENCIA WHERE CODTRANSFERENCIA = " & Val(COD) & " ")
            ' EliminarAut receives the transfer detail table, the fixed value 13, and the currency
            ' code held in TextBox6.Tag.
            If Me.SentTransferencias.EliminarAut(COD, dtDetalleTransferencia, sucorigen, sucdestino, UsuCodigo, EmpCodigo, "", "", 13, TextBox6.Tag, "", NumeroDoc, 0) Then
                Mensaje("Registro de TRANSFERENCIA eliminado correctamente")
            Else
                Mensaje("El  registro de TRANSFERENCIA no se ha eliminado")
            End If
        End If


    End Sub


    ''' <summary>
    ''' Removes the uncovered-order rows held in detPedidoNo, skipping the call when the table is
    ''' empty. Any exception is shown with its full text.
    ''' </summary>
    Public Sub EliminarPedidoNoCubierto()
        Try
            'Eliminar DetallePedidoNoCubierto
            If detPedidoNo.Rows.Count > 0 Then
                If Not sentVentas.EliminarPedidosCubiertos(detPedidoNo) Then
                    System.Windows.Forms.MessageBox.Show("Verifique:" & vbCrLf & "No se han eliminados los Pedidos No Cubiertos.", "ATENCIÓN")
                End If
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Purges stale uncovered-order rows through EliminarPedidosNoCubiertosViejos; a False result
    ''' or an exception only shows a message.
    ''' </summary>
    Public Sub VerificarPedidosNoCubiertos()
        Try
            'Verificar cada vez que ingresa al Sistema que se elimine los Pedidos viejos de la Tabla "DetallePedidoNoCubierto" que fué 'dejado por alguna razón
            If Not sentVentas.EliminarPedidosNoCubiertosViejos() Then
                System.Windows.Forms.MessageBox.Show("No se han eliminado pedidos viejos.")
            Else

            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub Primero()
        'Se establece en cero el EstadoDetalle para que no traiga el detalle al traer la cabecera
        EstadoDetalle = 0

        ' VerificarDatos runs first so dsRecorrer is loaded before the position is set.
        VerificarDatos()

        ' Moving the CurrencyManager position changes which row the TextBox1 binding reads inside
        ' AsignarDataBinds.
        BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)

    End Sub
    Public Sub Siguiente()
        'Se establece en cero el EstadoDetalle para que no traiga el detalle al traer la cabecera
        EstadoDetalle = 0
        VerificarDatos()

        ' CurrencyManager clamps Position to the valid range, so Siguiente on the last row stays
        ' there. After a reload the new DataSet starts at 0, so this step lands on row 1.
        BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)

    End Sub
    Public Sub Anterior()
        'Se establece en cero el EstadoDetalle para que no traiga el detalle al traer la cabecera
        EstadoDetalle = 0
        VerificarDatos()
        ' At the first row, subtracting 1 is clamped back to 0.
        BindingContext(dsRecorrer, "Table").Position -= 1

        AsignarDataBinds(dsRecorrer)

    End Sub
    Public Sub Ultimo()
        'Se establece en cero el EstadoDetalle para que no traiga el detalle al traer la cabecera
        EstadoDetalle = 0
        VerificarDatos()

        ' Count - 1 selects the last row of the browse list.
        BindingContext(dsRecorrer, "Table").Position = BindingContext(dsRecorrer, "Table").Count - 1

        AsignarDataBinds(dsRecorrer)

    End Sub

    ''' <summary>
    ''' Loads the browse list only when CargarDatos is True, binds the first record, and clears the
    ''' flag so later navigation keeps the same list.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            If SucCodigoPertenece = "NULL" Then

                ' Without an owning branch ("NULL"), the list covers every branch of the company.
                dsRecorrer = sentVentas.DsRecorrerCodigo(EmpCodigo, tipoprecio, "N")
            Else
                dsRecorrer = sentVentas.DsRecorrerCodigoSursalPertenece(EmpCodigo, tipoprecio, SucCodigoPertenece, "N")
                ' A user tied to a branch gets only that branch's sales, and the branch field is
                ' locked.
                txtNumSucursal.ReadOnly = True
            End If

            AsignarDataBinds(dsRecorrer)

            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the sale under the browse list's current position. The order matters: the code must be
    ''' bound into TextBox1 before it is read to fetch the header.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)

        ' Existing bindings are removed first, because adding a second binding to the same
        ' property of a control throws.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dslocal, "Table.codventa"))
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' The header is fetched by the numeric value of the bound code; an empty TextBox1 gives
        ' Val 0.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), EmpCodigo)
        'actualiza cliente
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        ' Code fields follow one pattern: Text holds the visible number and Tag holds the internal
        ' code that other routines pass to the database.
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))

        Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        'Comproba
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))

        Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        'Numero Comprobante
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENTA"))


        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))

        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))

        Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESMONEDA"))

        lblremision.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
        lblremision.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODREMISION"))
        '
        DecimalMoneda()
        DecimalCotizacion()
        'Ruta
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        '
        'vendedor
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        '
        'estado
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.ESTADO"))

        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COTIZACION2"))

        'totales
        TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        '
        TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))

        TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))

        'sucursal
        txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))

        lblDescripSuc.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))

        TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DIRENVIO"))

        TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))

        Label47.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))

        'Condición
        TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))

        Label43.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCONDICION"))

        'lista
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESLISTA"))

        'chofer
        TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        Label50.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.USUARIO"))

        'buscar número de pedido
        lblPedido.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))

        'forma cobro

        TextBox28.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.NUMFORCOBRO"))
        TextBox28.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoverVentas, "Table.CODFORCOBRO"))
        Label56.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoverVentas, "Table.DESFORCOBRO"))

        ' The bindings are removed again once every control has been filled, before the amounts
        ' are processed below.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount control gets TextoSQL applied to its own current text, including TxtMoneda9
        ' and TxtMoneda12, which are not bound above.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        'totales
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()

        ' cuentacuota is reset so that the test below sees only what CargaFacturaCobrar sets. A
        ' positive count selects RadioButton2, otherwise RadioButton1.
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
        Call saldocliente()
    End Sub
End Class
End Namespace

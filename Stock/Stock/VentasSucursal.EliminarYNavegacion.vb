' Loads, navigates, cancels and deletes sales on the branch sales form, and it also sends a sale
' as an electronic document and prints its ticket. Moving between sales follows one path: the move
' method resets EstadoDetalle, and VerificarDatos reloads dsRecorrer only while CargarDatos is
' True. The move method then sets the BindingContext position, and AsignarDataBinds reads that
' row's codventa and fills the controls from a per-sale dataset, dsMoverVentas. Cancelar and a
' successful Eliminar set CargarDatos back to True, so the next VerificarDatos fetches the list
' again. EnviarVentaElectronica hands printing to ImprimirComprobante2 through an event raised
' once the document is received.
Imports System.Data.SqlClient
Imports FnFE
Imports FacturacionElectronica

Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "


#End Region
#Region "Declaraciones"

#End Region

    ''' <summary>
    ''' Sends only when both lookups return 1: the ELECTRONICO column of the sale's comprobante type
    ''' and the EnvioDEPorLote column of the form's branch. Otherwise nothing is sent and nothing is
    ''' printed here.
    ''' </summary>
    Private Sub EnviarVentaElectronica(ByVal codventa As Long)
        Dim codtipocomprobante As Short = CShort(TextBox3.Tag)

        If CShort(sentFuncion.Validar_Tabla("ELECTRONICO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", codtipocomprobante, Principal.EmpCodigo, "")) = 1 Then
            If sentFuncion.Validar_Tabla("EnvioDEPorLote", "Sucursal", "CodSucursal", txtNumSucursal.Tag, Principal.EmpCodigo, "") = 1 Then
                Dim procesador = New VentaDE(Principal.EmpCodigo)
                Mensaje("Se esta iniciando el envio a la SET de este DE")
                ' The handler is attached before the task starts, so it is in place for any event
                ' raised during processing. It maps the received CDC back to a sale code through
                ' VENTASDE, doubling any quotes first, and prints that sale.
                AddHandler procesador.ProcesarDE.DocumentoElectronicoRecibido,
                    Sub(cdc As String) ImprimirComprobante2(CType(sentFuncion.ExecuteScalar("SELECT CODVENTA FROM VENTASDE WHERE CDC = '" & Replace(cdc, "'", "''") & "'"), Long))
                ' The table name is the first three characters of the trimmed sale number, e.g.
                ' "001-002-0000123" gives "001". Text shorter than three characters makes
                ' Substring throw.
                Dim tableName As String = TextBox4.Text.Trim().Substring(0, 3)
                ' A one-row table with a CODVENTA column holds only this sale, in the shape that
                ' ProcesoDE receives.
                Dim tablaVentas = FuncionFE.makeDataTable("CODVENTA")
                tablaVentas.Rows.Add(codventa)
                ' The task is started and not awaited, so this method returns while the document
                ' is still being processed. Printing happens later, from the event handler.
                Dim tarea As New Task(Sub() procesador.ProcesarDE.ProcesoDE(tablaVentas, tableName))
                tarea.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints the sale's ticket three times, once per pass of the loop with i going 1, 2, 3. Each
    ''' pass builds a new report, fills it from the sale's dataset, prints one copy and disposes it.
    ''' </summary>
    Public Sub ImprimirComprobante2(ByVal codventa As Long)
        Dim Facturas As SentInformes.Informes
        Dim ConfirmarImpresora As Funcion.Sistema
        Dim RptViewer As String
        Dim DsReporte As DataSet
        Dim i As Integer
        Dim ImpresoraPuntoVenta As String

        ConfirmarImpresora = New Funcion.Sistema
        Facturas = New SentInformes.Informes
        i = 1
        Do
            RptViewer = ConfirmarImpresora.AppPath(False)
            Try
                ' Strips a trailing "bin" folder so the schema path points at the application
                ' folder, e.g. "C:\App\bin" (length 10) becomes "C:\App". The Try has no Catch, so
                ' a path shorter than three characters still throws out of this method.
                Dim rviewer = RptViewer.Substring(RptViewer.Length - 3, 3)
                If rviewer = "bin" Then
                    RptViewer = RptViewer.Substring(0, RptViewer.Length - 4)
                End If
            Finally

            End Try
            Dim Ticket1 As New impFacturaLanleVel
            ImpresoraPuntoVenta = ""
            Dim codreporte As Integer

            ' Takes the highest sales comprobante configured in DETPC for this machine's IP and
            ' company, so one printer row is chosen even when several are set up.
            codreporte = sentFuncion.ExecuteScalar("SELECT MAX(TC.CODCOMPROBANTE) FROM DETPC D " &
                                                   "INNER JOIN TIPOCOMPROBANTE TC ON TC.CODCOMPROBANTE = D.CODCOMPROBANTE " &
                                                   "WHERE IP = '" & Replace(Principal.IpMaquina, "'", "''") & "' AND D.CODEMPRESA = " & Principal.EmpCodigo & " AND TC.VENTAS = 1 ")

            RptViewer = RptViewer + "\DsBalance.xsd"

            ' ISNULL(MAX(...),'') returns an empty printer name instead of null when no DETPC row
            ' matches this IP, branch and comprobante.
            ImpresoraPuntoVenta = sentFuncion.Descripcion_Tabla("ISNULL(MAX(IMPRESORA),'')", "DETPC",
                                            "[IP] = '" & Replace(Principal.IpMaquina, "'", "''") & "' " &
                                            "AND CODSUCURSAL = " & Principal.SucCodigo & " " &
                                            "AND CODCOMPROBANTE", codreporte, Principal.EmpCodigo)

            ' Clears the report's stored connections before SetDataSource, so the report is fed
            ' from the dataset built on the next line.
            Ticket1.DataSourceConnections.Clear()
            DsReporte = Facturas.ImpfacturaautoimpresorDE(RptViewer, Principal.EmpCodigo, Principal.EmpDescripcion, Principal.SucCodigo, Principal.SucDescripcion, codventa, canDecimales, "", "", "", "", 0)
            Ticket1.SetDataSource(DsReporte)

            ' ------------------ Parte impresora ---------------- '
            Ticket1.PrintOptions.PrinterName = ImpresoraPuntoVenta
            ' Every case assigns the same printer, so all three copies go to the same printer.
            Select Case i
                Case 1
                    Ticket1.PrintOptions.PrinterName = ImpresoraPuntoVenta
                Case 2
                    Ticket1.PrintOptions.PrinterName = ImpresoraPuntoVenta
                Case 3
                    Ticket1.PrintOptions.PrinterName = ImpresoraPuntoVenta
            End Select
            ' Prints one copy, uncollated, with start and end page 0, which means all pages.
            Ticket1.PrintToPrinter(1, False, 0, 0)
            Ticket1.Dispose()
            i = i + 1
        Loop Until i = 4
    End Sub

    ''' <summary>
    ''' Shows a modal prompt and leaves the user's answer, trimmed and upper-cased, in the
    ''' form-level sino for the caller to test.
    ''' </summary>
    Private Sub ConfirmarVendedor()
        Dim mens As frmMensajeSiNo
        mens = New frmMensajeSiNo

        ' Resets sino first so an answer left over from an earlier prompt cannot be read as this
        ' one.
        sino = ""
        mens.TextBox19.Focus()
        mens.Text = "ADVERTENCIA "
        mens.Label35.Text = "ESTA VENTA DEBE SER GRABADA CON VENDEDOR Nº -- 1 -- "
        mens.Label1.Text = "--- CONFIRME ESTE CAMBIO ---"
        mens.ShowDialog()
        sino = mens.TextBox19.Text.Trim.ToUpper

        mens.Dispose()
    End Sub

    ''' <summary>
    ''' Checks each detail row against the branch stock, but only when StockNegativo is 0. The check
    ''' shows a message and moves focus to TextBox9; it returns nothing, so the caller gets no
    ''' result from it.
    ''' </summary>
    Private Sub controltrans()

        Dim existencia As Decimal
        Dim autcant As Decimal
        For ii = 0 To detVentas.Rows.Count - 1
            ' dr is a shared reader field; it is closed on every path before the next product's
            ' reader is opened.
            dr = sentVentas.Producto_Sucursal(Val(detVentas.Rows(ii).Item("Codproducto")), txtNumSucursal.Tag)
            autcant = CDec(detVentas.Rows(ii).Item("Cantidad"))
            While dr.Read()
                existencia = CDec(dr.Item("cantidad"))
                If StockNegativo = 0 Then
                    ' Exit For leaves the While and the For together, so checking stops at the
                    ' first product that fails.
                    If existencia <= 0 Then
                        MsgBox("Exiten productos que no tienem existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                        dr.Close()
                        Exit For
                    End If
                    ' A row asking for more than is in stock fails, e.g. Cantidad 5 against
                    ' existencia 3.
                    If detVentas.Rows(ii).Item("Cantidad") > existencia Then
                        MsgBox("Exiten productos que no tienem existencia en esta Sucursal...Verifique!!!")
                        TextBox9.Focus()
                        dr.Close()
                        Exit For
                    End If
                End If
            End While
            dr.Close()
        Next
    End Sub

    ''' <summary>
    ''' Derives the installment count and the first due date from diasVencimiento. For example, 20
    ''' days gives frecuencia 20 and 0 installments, 90 days gives 90/30 = 3 exactly so frecuencia
    ''' 30 and 3 installments, and 45 days gives 1.5 so frecuencia 45 and 0 installments.
    ''' </summary>
    Private Sub PrimerVencimiento()

        frecuencia = 0
        cantidadcuotas = 0
        If diasVencimiento <= 30 Then
            frecuencia = diasVencimiento
            cantidadcuotas = 0

        Else
            cantidadcuotas = (diasVencimiento) / 30
            ' Installments of 30 days are used only when the term is an exact multiple of 30. Any
            ' other term becomes a single due date at the full number of days.
            If Int(cantidadcuotas) = cantidadcuotas Then
                frecuencia = 30
                cantidadcuotas = Int(cantidadcuotas)
            Else
                frecuencia = diasVencimiento
                cantidadcuotas = 0
            End If

        End If

        NumericUpDown1.Value = cantidadcuotas
        ' TextBox5 must hold a parseable date. The first due date is the sale date plus frecuencia
        ' days, e.g. the 1st plus 30 gives the 31st.
        TextBox22.Text = CDate(TextBox5.Text).AddDays(frecuencia)

    End Sub

    ''' <summary>
    ''' On Yes, zeroes the pending discount and, if either authorization flag is set, clears the
    ''' authorizations. It then empties the detail table and the form and sets CargarDatos so
    ''' navigation reloads. A failed call only shows a message, and the reset continues. Focus is
    ''' moved whichever button is chosen.
    ''' </summary>
    Private Sub Cancelar()
        Dim msg As frmMensaje
        msg = New frmMensaje
        msg.lblMensaje.Text = "Realmente desea Cancelar la carga de este Comprobante?"
        ' Selecting No makes it the default, so pressing Enter does not cancel the sale.
        msg.cmdNo.Select()
        msg.ShowDialog()
        If msg.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentdetpc.ModificarDescuento(Principal.EmpCodigo, TextBox4.Tag, TextBox1.Text, TextBox5.Tag, 0, 0, Principal.UsuCodigo) = False Then
                Mensaje("Ha ocurrido un error al tratar de modificar")
            End If
            If autorizavenci = 1 Or autorizalimi = 1 Then
                If sentautorizacion.Limpiar(Principal.IpMaquina, Principal.EmpCodigo, txtNumSucursal.Tag, Principal.UsuCodigo) = False Then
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
            CargarDatos = True
            cmdNuevo.Focus()
            HabilitarCliente(True)
        End If
        ' Users tied to a branch start at the comprobante field; the others start at the branch
        ' field.
        If Principal.SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Focus()
        Else
            TextBox3.Focus()
        End If
        msg.Dispose()
    End Sub

    ''' <summary>
    ''' Only users at level 1 can delete. The sale is refused at the first table that still refers
    ''' to it, in this order: applied payments, accounting entries, cash register, sales ledger,
    ''' delivered documents, returns, accounting integration. Only a sale that passes all of them
    ''' reaches the confirmation dialog.
    ''' </summary>
    Private Sub Eliminar()
        Dim mens As frmMensaje
        If Principal.UsuNivel <> 1 Then
            MsgBox("No posee privilegios necesarios en el Sistema para borrar esta Venta. Comuníquese con el Administrador de Sistema. Gracias!!", MsgBoxStyle.Critical, "Error de Permiso")
            Exit Sub
        End If
        If sentFuncion.Maximo("CODVENTA", "FACTURAAFECTADA WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
            Mensaje("Esta venta no se puede eliminar porque ya tiene cobros aplicados")
        Else
            If sentFuncion.Maximo("CODVENTA", "MOVIASIENTOMOVI WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                Mensaje("Esta venta no se puede eliminar porque ya fue generado el asiento correspondiente")
            Else
                If sentFuncion.Maximo("CODVENTA", "CAJAFACTURASCOBRADAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                    Mensaje("Esta venta no se puede eliminar porque ya fue ingresado en Caja")
                Else
                    If sentFuncion.Maximo("CODVENTA", "VENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " And CODCONVENTAS Is NOT NULL ") > 0 Then
                        Mensaje("Esta venta no se puede eliminar porque ya fue generado en el Libro de Ventas")
                    Else
                        If sentFuncion.Validar_Tabla("CODVENTA", "DOCUMENTOSENTREGADOS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo, "") > 0 Then
                            Mensaje("Esta venta no se puede eliminar porque fue ingresada en la Planilla de Cobranza/Repartidor")
                        Else
                            If sentFuncion.Validar_Tabla("CODVENTA", "DEVOLUCION", "CODVENTA", TextBox1.Text, Principal.EmpCodigo, "") > 0 Then
                                Mensaje("Esta venta no se puede eliminar porque tiene una Devolución")
                            Else
                                If sentFuncion.Maximo("CODVENTA", "CONVENTAS WHERE CODVENTA = " & Val(TextBox1.Text) & " ") > 0 Then
                                    Mensaje("Esta venta no se puede eliminar porque se encuentra integrado a la contabilidad, favor verificar")
                                Else
                                    Dim Estado As Long
                                    ' The sale's current ESTADO is read before deleting and passed
                                    ' to eliminar along with the detail and collection tables.
                                    Estado = sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", TextBox1.Text, Principal.EmpCodigo, "")

                                    mens = New frmMensaje
                                    mens.lblMensaje.Text = "Desea eliminar el Comprobante"
                                    mens.ShowDialog()
                                    If mens.DialogResult = Windows.Forms.DialogResult.Yes Then
                                        If sentVentas.eliminar(CLng(Val(TextBox1.Text)),
                                                               txtNumSucursal.Tag, detVentas, detCobranza,
                                                               Principal.UsuCodigo, Principal.EmpCodigo,
                                                               TextBox4.Text, TextBox3.Tag,
                                                               TextBox6.Tag, TextBox2.Tag,
                                                               TxtMoneda12.TxtMonedaBase,
                                                               TxtMoneda1.TxtMonedaBase,
                                                               TxtMoneda2.TxtMonedaBase,
                                                               Estado,
                                                               TextBox5.Text) Then

                                            Mensaje("Registro eliminado correctamente")
                                            ' CargarDatos is set before VerificarDatos, so the
                                            ' list is fetched again and the deleted sale drops out
                                            ' of navigation.
                                            limpiar()
                                            CargarDatos = True
                                            VerificarDatos()
                                            limpiarDetalle()
                                        Else
                                            Mensaje("El registro no se ha eliminado")
                                        End If
                                    End If
                                    mens.Dispose()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Focus returns to New whether the sale was deleted, refused or the user said No.
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Runs only when detPedidoNo has rows. Both a False result and an exception are shown as
    ''' messages and not rethrown.
    ''' </summary>
    Sub EliminarPedidoNoCubierto()
        Try
            If detPedidoNo.Rows.Count > 0 Then
                If sentVentas2.EliminarPedidosCubiertos(detPedidoNo) = False Then
                    MessageBox.Show("Verifique:" & vbCrLf & "No se han eliminados los Pedidos No Cubiertos.", "ATENCIÓN")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Any exception is shown in full and not rethrown, so the caller goes on either way.
    ''' </summary>
    Public Sub VerificarPedidosNoCubiertos()
        Try
            'Se elimina los pedidos no cubiertos viejos
            If sentVentas2.EliminarPedidosNoCubiertosViejos() = False Then
                MessageBox.Show("No se han eliminado pedidos viejos.")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ' Funciones de movimiento
    Public Sub Primero()
        ' VerificarDatos runs before the position is set, so a reload replaces dsRecorrer first
        ' and the position then applies to the new dataset.
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position = 0
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Siguiente()
        EstadoDetalle = 0
        VerificarDatos()
        ' The currency manager keeps Position within the table's rows, so Next on the last sale
        ' stays on it.
        Me.BindingContext(dsRecorrer, "Table").Position += 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Anterior()
        EstadoDetalle = 0
        VerificarDatos()
        Me.BindingContext(dsRecorrer, "Table").Position -= 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    Public Sub Ultimo()
        EstadoDetalle = 0
        VerificarDatos()
        ' Position is set to Count - 1, which is the last row of the list.
        Me.BindingContext(dsRecorrer, "Table").Position = Me.BindingContext(dsRecorrer, "Table").Count - 1
        AsignarDataBinds(dsRecorrer)
    End Sub

    ''' <summary>
    ''' Reloads the sale list only when CargarDatos is True. Users tied to a branch get only that
    ''' branch's sales and cannot edit the branch field.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dsRecorrer.Clear()
            If Principal.SucCodigoPertenece = "NULL" Then
                dsRecorrer = sentVentas.DsRecorrerCodigo(Principal.EmpCodigo, tipoprecio, "N")
            Else
                dsRecorrer = sentVentas.DsRecorrerCodigoSursalPertenece(Principal.EmpCodigo, tipoprecio, Principal.SucCodigoPertenece, "N")
                txtNumSucursal.ReadOnly = True
            End If
            AsignarDataBinds(dsRecorrer)
            ' Clearing the flag lets later moves reuse the loaded list, so the current position is
            ' kept between moves.
            CargarDatos = False
        End If

    End Sub

    ''' <summary>
    ''' Bindings first read the current row's sale code, then fill the controls from that sale's
    ''' full row in dsMoverVentas. The clearing calls run again at the end, after the values are in
    ''' the controls. The money boxes are reformatted, the detail and receivable data are loaded,
    ''' and the cash or credit choice is set.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal dslocal As DataSet)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' This binding must exist before the next query, because Val(TextBox1.Text) supplies the
        ' sale code that selects dsMoverVentas.
        TextBox1.DataBindings.Add(New Binding("Text", dslocal, "Table.codventa"))
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(TextBox1.Text.Trim), Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
        TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
        Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTE"))
        TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
        TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
        TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
        TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESMONEDA"))
        lblremision.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
        lblremision.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODREMISION"))
        ' Runs after TextBox6 holds the sale's currency, right after the remission fields are
        ' bound.
        DecimalMoneda()
        DecimalCotizacion()
        TextBox20.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODRUTA"))
        TextBox20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMRUTA"))
        Label36.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESRUTA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
        TextBox8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.ESTADO"))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COTIZACION2"))
        TxtMoneda7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TOTALIVA"))
        TextBox11.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.TIPOVENTA"))
        TextBox13.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.MODALIDADPAGO"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
        lblDescripSuc.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
        TextBox18.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRENVIO"))
        TxtMoneda27.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Label47.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
        TextBox24.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCONDICION"))
        TextBox24.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCONDICION"))
        Label43.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCONDICION"))
        TextBox21.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMLISTA"))
        TextBox21.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODLISTA"))
        Label39.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESLISTA"))
        TextBox23.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
        TextBox23.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
        Label41.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCHOFER"))
        Label50.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.USUARIO"))
        lblPedido.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODPEDIDO"))
        lblPedido.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMPEDIDO"))
        TextBox28.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMFORCOBRO"))
        TextBox28.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODFORCOBRO"))
        Label56.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESFORCOBRO"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each money box's current text is passed to its own TextoSQL, including TxtMoneda9 and
        ' TxtMoneda12, which are not bound above.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
        ' cuentacuota is reset before CargaFacturaCobrar so a count from the previous sale cannot
        ' carry over. A count above zero checks RadioButton2; otherwise RadioButton1 is checked.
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
        saldocliente()
    End Sub


End Class
End Namespace

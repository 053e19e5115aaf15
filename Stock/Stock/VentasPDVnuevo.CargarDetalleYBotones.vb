' Loads a saved sale into the point-of-sale form and wires the form's navigation buttons and keys.
' AsignarDataBindsBuscar fetches the sale header into dsMoverVentas and binds its columns to the
' header controls. Once the controls hold the values, it clears the bindings again. It then calls
' CargarDetalle for the sale lines and CargaFacturaCobrar for the instalments, and picks the
' payment mode from the instalment count. Both loaders read a data reader row by row, stage each
' row in the entry controls, copy it into a table through MakeDataSet or MakeDataSetCobranza, and
' clear the controls before the next row. The remaining handlers pass navigation-bar clicks to
' Nuevo, Grabar and the other commands, swap paired image controls on hover, and move focus along
' the entry order, with '*' opening lookups.
Imports System.Data.SqlClient
#Region "Gestion del Comprobante"
Namespace Stock
Partial Public Class VentasPDVnuevo
    Inherits System.Windows.Forms.Form

    ''/////////////////////////////////////////////////////////////////////////////////////////
    '/////////////////////*******************************************/////////////////////////
    '/////////////////////*****FUNCIONES DE MOVIMIENTO ENTRE PEDIDOS*****/////////////////////////
    '/////////////////////*******************************************/////////////////////////
    '////////////////////////////////////////////////////////////////////////////////////////


    '*************************************************3
    '//////////////////Disparador cuando busca por pedido
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        'vacia los data binds del clientes
        LimpiarDatabinds()
        ' Existing bindings are cleared before any new ones are added, because Windows Forms
        ' rejects a second binding to the same property of a control; the Add calls below depend
        ' on this clearing on every search.
        LimpiarDatabindsMoneda()

        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        ' dsMoverVentas is replaced by the header of the requested sale for company EmpCodigo.
        ' Each "Table.COLUMN" path reads the current row of the dataset's table named Table. Where
        ' a control gets two bindings, Text shows the user-facing number and Tag keeps the
        ' internal code of the same record, for example NUMCLIENTE and CODCLIENTE.
        dsMoverVentas = sentVentas.DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCLIENTE"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCLIENTE"))
        Me.Label19.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NOMBRECLIENTE"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESCOMPROBANTE"))
        Me.TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMVENTA"))
        Me.TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.FECHAVENTA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMMONEDA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODMONEDA"))
        Me.Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESMONEDA"))
        DecimalMoneda()
        'la query de ahora se trajo la cotizacion de la tabla ventas 
        DecimalCotizacion()
        Me.TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODRUTA"))
        Me.TextBox20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMRUTA"))
        Me.Label36.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESRUTA"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODVENDEDOR"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMVENDEDOR"))
        Me.Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESVENDEDOR"))
        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.ESTADO"))
        Me.TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.COTIZACION1"))
        Me.TxtMoneda2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.COTIZACION2"))
        Me.TxtMoneda7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALEXENTA"))
        Me.TxtMoneda8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALGRAVADA"))
        Me.TxtMoneda10.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALDESCUENTO"))
        Me.TxtMoneda11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TOTALIVA"))
        Me.TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.TIPOVENTA"))
        Me.TextBox13.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.MODALIDADPAGO"))
        Me.txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMSUCURSAL"))
        Me.txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODSUCURSAL"))
        Me.lblDescripSuc.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESSUCURSAL"))
        Me.TextBox18.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DIRENVIO"))
        Me.TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.COMISIONPROFESIONAL"))
        Me.TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCLIENTEPROFESIONAL"))
        Me.TextBox29.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCLIENTEPROFESIONAL"))
        Me.Label47.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NOMBRECLIENTEPROFESIONAL"))
        Me.TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCONDICION"))
        Me.TextBox24.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCONDICION"))
        Me.Label43.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESCONDICION"))
        Me.TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMLISTA"))
        Me.TextBox21.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODLISTA"))
        Me.Label39.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESLISTA"))
        Me.TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMCHOFER"))
        Me.TextBox23.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODCHOFER"))
        Me.Label41.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESCHOFER"))
        Me.Label50.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.USUARIO"))
        Me.lblPedido.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dsMoverVentas, "Table.CODPEDIDO"))
        Me.lblPedido.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.NUMPEDIDO"))
        Me.TextBox17.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dsMoverVentas, "Table.DESCUENTOPERMISO"))

        ' The discount box TxtMoneda29 is editable only when DESCUENTOPERMISO reads exactly "1";
        ' any other text, including empty, disables it.
        If Me.TextBox17.Text = "1" Then
            Me.TxtMoneda29.Enabled = True
        Else
            Me.TxtMoneda29.Enabled = False
        End If
        ' The bindings are released right after the controls have taken their values, so from here
        ' on the controls keep the copied text without being tied to dsMoverVentas.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each amount box is passed its own text through TextoSQL, the same treatment
        ' CargarDetalle gives values from the reader; TxtMoneda9 and TxtMoneda12 are not bound
        ' above, so they are processed with whatever text they already held.
        Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)
        Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)

        ' Lines and instalments are loaded after the header; both CargarDetalle and
        ' CargaFacturaCobrar take the sale number from TextBox1.Text, not from parametro_busqueda.
        CargarDetalle()

        ' cuentacuota is reset so the count from CargaFacturaCobrar covers only this sale: one or
        ' more instalment rows select RadioButton2, none selects RadioButton1.
        cuentacuota = 0
        CargaFacturaCobrar()
        If cuentacuota > 0 Then
            Me.RadioButton1.Checked = False
            Me.RadioButton2.Checked = True
        Else
            Me.RadioButton1.Checked = True
            Me.RadioButton2.Checked = False
        End If
        ' At this point RadioButton1 holds the state set from the instalment count of this invoice.
        If RadioButton1.Checked = True Then
            ' With no instalments, the payment record for the sale is looked up in
            ' CAJAFACTURASCOBRADAS. A positive CODINGRESO loads that form of payment into the
            ' cleared panel; otherwise the panel is only cleared.
            Dim nropago As String = funcion.Descripcion_Tabla("CODINGRESO", "CAJAFACTURASCOBRADAS", "CODVENTA = " & CLng(Val(Me.TextBox1.Text)) & "----", "", EmpCodigo)
            If nropago > 0 Then
                limpiarFormaCobro()
                CargarFormaDeCobro(nropago)
            Else
                limpiarFormaCobro()
            End If

        End If
        ' These run last, after header, lines and payments are all in place.
        IvaPredeterminado()
        saldocliente()

    End Sub

    Sub CargaFacturaCobrar()
        ' Reads the instalment rows of the sale in TextBox1 and stages each one in the payment
        ' controls: cuota, importe and vencimiento are filled, the row is appended by
        ' MakeDataSetCobranza, and the controls are cleared. cuentacuota is only incremented here,
        ' never reset, so the caller zeroes it first.
        myDataSet2 = New DataSet
        dr = sentVentas.drfaccob(Val(TextBox1.Text))
        LimpiaFormaPago()
        MakeTableFpago()


        Try

            While (dr.Read())

                Me.TxtMoneda16.Text = dr.Item("cuota")
                Me.TxtMoneda13.Text = dr.Item("importe")
                TextBox25.Text = dr.Item("vencimiento")
                Me.TxtMoneda13.TextoSQL(Me.TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1

                ' Only the first row's due date is kept in fechaPV; with three rows, cuentacuota
                ' ends at 3 and fechaPV holds the first vencimiento.
                If cuentacuota = 1 Then
                    fechaPV = TextBox25.Text
                End If
                MakeDataSetCobranza()


                LimpiaFormaPago()

            End While
        Finally
            ' The reader is closed and the grid style built even when a row fails; there is no
            ' Catch, so the exception still reaches the caller.
            dr.Close()


            MakeDataStyleCobranza()

        End Try

    End Sub

    Sub CargarDetalle()
        'vacia los data binds del clientes
        limpiarDetalle()

        ' myDataSet is created anew on each load and MakeTable builds the line table before any
        ' row is read, so lines from an earlier sale never mix in.
        myDataSet = New DataSet

        dr = sentVentas.drDetalle(Val(TextBox1.Text))
        MakeTable()


        Try
            ' Each row is staged in the line-entry controls and then copied by MakeDataSet under
            ' its LINEAPEDIDO; limpiarDetalle runs after each copy so no value carries over to the
            ' next row.
            While (dr.Read())
                TextBox9.Text = dr.Item("CODIGOBARRA")

                TextBox10.Text = dr.Item("DESPRODUCTO")

                TxtMoneda3.TextoSQL(dr.Item("CANTIDADVENTA"))

                ' Quantity and price are read back from the controls' text after TextoSQL, so the
                ' multiplication uses the values as they appear in the controls.
                Dim cantidad As Decimal = TxtMoneda3.Text
                Dim precio As Decimal
                TxtMoneda4.TextoSQL(dr.Item("PRECIOVENTABRUTO"))
                precio = TxtMoneda4.Text
                ' The line total goes to one of two columns by tax: a row with iva > 0 puts it in
                ' TxtMoneda6 and zero in TxtMoneda5, a row with iva 0 does the reverse. Example:
                ' quantity 3, price 1500, iva 10 gives TxtMoneda6 4500 and TxtMoneda5 0.
                If dr.Item("iva") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(precio * cantidad)
                Else
                    TxtMoneda5.TextoSQL(precio * cantidad)
                    TxtMoneda6.Text = 0
                End If

                TextBox10.Tag = dr.Item("codmoneda")

                TxtMoneda18.TextoSQL(dr.Item("costoultimo"))

                TxtMoneda28.TextoSQL(dr.Item("costopromedio"))

                TxtMoneda19.TextoSQL(dr.Item("IVA"))
                ' The DESC column fills both TxtMoneda29 and TxtMoneda21.
                TxtMoneda29.TextoSQL(dr.Item("DESC"))

                TxtMoneda21.TextoSQL(dr.Item("DESC"))

                ' TxtMoneda23 is not taken from the row; its current text is only passed back
                ' through TextoSQL.
                TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TxtMoneda30.TextoSQL(dr.Item("PORCENCOMI"))
                TxtMoneda32.TextoSQL(dr.Item("CANTPAQUETE"))

                ' The product currency helpers run after the row's currency code is stored in
                ' TextBox10.Tag and before MakeDataSet copies the controls.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                Me.MakeDataSet(dr.Item("LINEAPEDIDO"))
                limpiarDetalle()

            End While


        Finally
            dr.Close()
            MakeDataStyle()


            Try

                ' The grid is bound only when detVentas has rows, and its current cell moves to
                ' the last row (index Count - 1, column 0). With no rows, its styles and source
                ' are cleared. Errors at this step show a message instead of propagating.
                If detVentas.Rows.Count <> 0 Then

                    Me.dgDetalle.DataSource = Me.myDataSet.tables("detVentas")
                    Dim pos As Integer = detVentas.Rows.Count - 1
                    Dim cell As New DataGridCell(pos, 0)
                    dgDetalle.CurrentCell = cell
                Else
                    Me.dgDetalle.TableStyles.Clear()
                    Me.dgDetalle.DataSource = Nothing
                End If

            Catch ex As Exception
                MsgBox("Error" & vbCrLf & ex.Message)
            End Try
        End Try
        ' After loading, focus goes to the voucher-type box.
        TextBox3.Focus()




    End Sub

    '#################################### EVENTOS DE LA BARRA DE NAVEGACION ######################
    '/////////////////////////////////////////Eventos BarraNavegacion/////////////////
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()

    End Sub

    Private Sub cmdAnular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnular.Click
        Anular()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        ' After saving, if Panel1 is still enabled, focus goes to NumericUpDown1 with its first
        ' character selected.
        Grabar()
        If Me.Panel1.Enabled = True Then
            Me.NumericUpDown1.Focus()
            Me.NumericUpDown1.Select(0, 1)
        End If
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    '#################################### EVENTOS DE BARRA VENTAS DETALLES ####################


    Private Sub Volcar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' Volcar2 does not act directly. It writes the keyword "linea" into txtFocus and gives it
        ' focus, so the action runs from txtFocus's own handling. Nuevo2 and the Enter key in
        ' TxtMoneda3 use the same route.
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Zoom2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.Click
        BuscarProductosPrecio()
        Me.TextBox9.Focus()
    End Sub

    Private Sub EliminarDetalle()
        ' Linea is the selected line counted from 1, with 0 meaning no selection, so the row index
        ' is Linea - 1. Linea is reset to 0 before the delete, and a bad index is caught and
        ' reported as "select a line".
        If Linea <> 0 Then
            Dim f As New frmMensaje

            f.lblMensaje.Text = "Desea eliminar el detalle del comprobante"
            f.ShowDialog()
            If f.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim numero_Linea As Integer
                Dim mdetaleliminado As New DataSet
                numero_Linea = Linea - 1
                Me.Linea = 0
                Try
                    detVentas.Rows(numero_Linea).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!")
                End Try
                ' Lin is reassigned from each row's position, so rows at positions 0, 1 and 2 get
                ' Lin 1, 2 and 3, and numbering stays contiguous after a removal.
                For Index As Integer = 0 To detVentas.Rows.Count - 1
                    detVentas.Rows(Index).Item("Lin") = Index + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
                ' Once the last line is gone, GroupBox2 and GroupBox7 are enabled again.
                If detVentas.Rows.Count = 0 Then
                    GroupBox2.Enabled = True
                    GroupBox7.Enabled = True
                End If
            Else
                ' On any answer but Yes, the grid row is unselected and focus returns to the
                ' barcode box.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                Me.TextBox9.Focus()
            End If
            limpiarDetalle()
            f.Dispose()
        End If
        ' The grid refresh runs whether or not a line was deleted, with the same rules as at the
        ' end of CargarDetalle.
        If detVentas.Rows.Count <> 0 Then
            Me.dgDetalle.DataSource = Me.myDataSet.tables("detVentas")
            Dim pos As Integer = detVentas.Rows.Count - 1
            Dim cell As New DataGridCell(pos, 0)
            dgDetalle.CurrentCell = cell
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If

    End Sub

    Private Sub Nuevo1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        ' Each button is a pair of controls: moving over the first hides it and shows the second,
        ' and leaving the second restores the first. Zoom and Volcar below follow the same
        ' pattern.
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub


    '####################### EVENTO GOTFOCUS PARA HACER QUE SE RESALTE EL TEXTO ###########################
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
        ' Each line-entry field calls MoverLinea with True on entering; the LostFocus handlers
        ' below pass False on leaving.
        MoverLinea(sender, True)
    End Sub


    Private Sub TextBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.GotFocus
        MoverLinea(sender, True)
    End Sub


    Private Sub txtmoneda3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.GotFocus
        MoverLinea(sender, True)
    End Sub

    Private Sub txtmoneda6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.GotFocus
        MoverLinea(sender, True)
    End Sub

    '####################### EVENTO LOSTFOCUS ###########################
    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        MoverLinea(sender, False)
    End Sub
    Private Sub TextBox10_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda5.LostFocus
        MoverLinea(sender, False)
    End Sub

    Private Sub txtmoneda6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda6.LostFocus
        MoverLinea(sender, False)
    End Sub
    '############### EVENTOS DE BUSQUEDA ############


    Private Sub Nuevo2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Nuevo2.Click
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        ' Any character missing from StringCadena becomes 0 and is swallowed. '+' (43) calls
        ' CargarCliente and '*' (42) opens the client lookup by surname and name with RUC and
        ' cedula columns, both only while the box is editable; Enter moves to the route box.
        Dim nAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(nAscii)) = 0 Then
            nAscii = 0
        Else
            If nAscii = System.Windows.Forms.Keys.Enter Then
                TextBox20.Focus()
            End If
            If nAscii = 43 And TextBox2.ReadOnly = False Then

                CargarCliente()
                nAscii = 0
            End If

            If nAscii = 42 And TextBox2.ReadOnly = False Then
                MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "Numcedula", "Cedula", "", "", "", "")
                ' A key of 0 from the lookup means nothing was chosen, so the client fields are
                ' emptied. Otherwise the client number and full name are read back from CLIENTES
                ' by the chosen code.
                If MdBuscador.Campo_clave_tablas = 0 Then
                    TextBox2.Tag = 0
                    TextBox2.Text = ""
                    Label19.Text = ""
                Else
                    TextBox2.Tag = MdBuscador.Campo_clave_tablas
                    TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                    Label19.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                End If

                e.Handled = True
            End If
        End If
        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' '*' opens the voucher-type lookup. A cancelled lookup (key 0) leaves the current values
        ' untouched, and Enter moves on to the currency box.
        Dim nAscii As Short = Asc(e.KeyChar)

        If nAscii = System.Windows.Forms.Keys.Enter Then
            TextBox6.Focus()
        End If

        If nAscii = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)

        If nAscii <> Windows.Forms.Keys.Back And TextBox5.Focused Then If (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then TextBox5.AppendText("/")
        ' Enter goes to the date box when the sale has no linked order (lblPedido.Tag is 0), and
        ' straight to the save button when it has one.
        If nAscii = System.Windows.Forms.Keys.Enter Then
            If Val(lblPedido.Tag) = 0 Then
                TextBox5.Focus()
            Else
                cmdGrabar.Focus()
            End If
        End If

        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        ' Before a digit, a slash is added after two and five characters, so
        ' typed digits take an NN/NN/NNNN shape.
        If nAscii >= 48 And nAscii <= 57 Then If (TextBox5.Text.Length = 2 Or TextBox5.Text.Length = 5) Then TextBox5.AppendText("/")
        ' Enter moves on to the condition box TextBox24.
        If nAscii = System.Windows.Forms.Keys.Enter Then
            TextBox24.Focus()
        End If

        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        ' The currency lookup follows the voucher-type pattern and only opens while the box is
        ' editable; Enter moves to the sale-number box.
        If nAscii = 42 And TextBox6.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
                Label21.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If nAscii = System.Windows.Forms.Keys.Enter Then
            TextBox4.Focus()
        End If
        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim nAscii As Short
        nAscii = Asc(e.KeyChar)
        ' Enter chains TxtMoneda1 to TxtMoneda2 and then to the client box TextBox2.
        If nAscii = System.Windows.Forms.Keys.Enter Then
            TxtMoneda2.Focus()
        End If
        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim nAscii As Short
        nAscii = Asc(e.KeyChar)
        If nAscii = System.Windows.Forms.Keys.Enter Then
            TextBox2.Focus()
        End If
        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)

        ' '*' opens the product-price search only while Grabar is enabled, but the key is consumed
        ' either way. Enter with an empty barcode jumps to Button2; otherwise it goes to the
        ' package-quantity box TxtMoneda32.
        If nAscii = 42 And (TextBox9.ReadOnly = False) Then
            If cmdGrabar.Enabled = True Then BuscarProductosPrecio()
            e.Handled = True
        End If
        If (nAscii = System.Windows.Forms.Keys.Enter) And (TextBox9.ReadOnly = False) Then
            If TextBox9.Text.Trim = "" Then
                Button2.Focus()
            Else
                TxtMoneda32.Focus()
            End If
        End If
        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TxtMoneda32.Focus()
        End Select

        If e.KeyCode = Keys.Right Then
            Try
                Try
                    If ultimaLinea = 0 Then
                        ultimaLinea = detVentas.Rows.Count
                        Linea = ultimaLinea
                    Else
                        Linea = ultimaLinea + 1
                    End If
                    CargarLinea()
                    TxtMoneda32.Focus()
                Catch
                End Try

            Finally

            End Try
        End If

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        ' Enter and the arrow keys move along the line entry, barcode to description to quantity.
        If nAscii = System.Windows.Forms.Keys.Enter Then
            TxtMoneda3.Focus()
        End If
        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim nAscii As Short = Asc(e.KeyChar)
        ' Enter on the quantity commits the line through the same txtFocus "linea" route as
        ' Volcar2.
        If nAscii = System.Windows.Forms.Keys.Enter Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If nAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select
    End Sub

End Class
End Namespace
#End Region

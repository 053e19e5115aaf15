' Loads a stored purchase voucher into this form and wires its toolbar, detail-deletion and focus
' handlers. AsignarDataBindsBuscar fetches the header row into dtDescripcion, binds each header
' control to a column, calls the clearing methods again, and then runs the loaders for
' installments, purchase orders, expenses, price percentages, detail lines and the other subgrids.
' Each loader reads the shared reader dr one row at a time, fills the entry controls, and calls a
' MakeDataSet or Agregar method that appends those values to a grid table; it closes the reader in
' Finally and then formats the grid. EliminarDetalle removes the selected line and the card, SIM
' card and DSN rows of the same product, then renumbers every table's Lin column.
Imports System.Data.OleDb 'oledb
Imports System.Data.SqlClient 'sqlserver
Imports System.IO 'Io
Imports Stock.Funcion
Imports BD.Datos
Imports WinPopup
Imports Excel = Microsoft.Office.Interop.Excel
Imports Stock.sentCompras

Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form


#Region " LoadReport Methods "
    ''' <summary>
    ''' Reloads the whole form for one voucher: header fields first, then totals, then every child
    ''' grid. Later steps read values that earlier bindings placed in the controls, such as
    ''' TextBox8.Tag and TextBox3.Tag, so the order of these steps matters.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        'limpia los datos binds de memoria y luego se ejecuta las querys con los nuevos parametros parametro_busqueda

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' The previous result is emptied and then replaced by the table returned for the new
        ' search value.
        dtDescripcion.Rows.Clear()
        dtDescripcion = DsRecorrerDescripcion(Val(parametro_busqueda), EmpCodigo)

        ' Code fields follow one pattern: Text shows the visible number and Tag keeps the internal
        ' code that the lookups and COD_SUCURSAL read later.
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBREPROVEEDOR"))


        TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        TextBox8.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        Label30.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))


        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOMPRA"))


        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHACOMPRA"))

        TextBox12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox11.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODTIPOGASTODET"))
        TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTRO"))
        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOGASTODET"))
        Label32.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTRO"))
        Label35.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOGASTO"))


        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        Label21.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        ' The button's Tag holds the processing date of the voucher, not a code.
        cmdFormaPago.DataBindings.Add(New Binding("Tag", dtDescripcion, "FECHAPROCESO"))
        TextBox23.DataBindings.Add(New Binding("Text", dtDescripcion, "NROORDEN"))
        TextBox24.DataBindings.Add(New Binding("Text", dtDescripcion, "NROTIMBRADO"))


        TextBox26.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMEROTOL"))
        TextBox27.DataBindings.Add(New Binding("Text", dtDescripcion, "CELGIRO"))


        Label64.DataBindings.Add(New Binding("Text", dtDescripcion, "NOMBREPDA"))

        ' When a NUMEROTOL value is present, the bound NOMBREPDA text is replaced by the
        ' supplier's trimmed surname and name, looked up by that number. An empty TextBox26 keeps
        ' the bound value.
        If TextBox26.Text.Length > 0 Then
            Label64.Text = funcion.Descripcion_Tabla("max((RTRIM(APELLIDO)+' ' + RTRIM(NOMBRE)))", "PROVEEDOR", "NUMEROTOL", TextBox26.Text.Trim, EmpCodigo)
        End If

        ' The printer lookup builds its condition from the branch and voucher-type codes bound
        ' just above, then matches IP against IpMaquina. It must therefore come after the TextBox8
        ' and TextBox3 bindings.
        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & Val(TextBox8.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox3.Tag) & " AND IP", IpMaquina, EmpCodigo)

        ' These run after the currency binding and before the amount fields are bound.
        decimalmoneda()
        DecimalCotizacion()

        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRESPONSABLE"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRESPONSABLE"))

        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        TxtMoneda7.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALEXENTA"))
        TxtMoneda8.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALGRAVADA"))
        TxtMoneda10.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDESCUENTO"))
        TxtMoneda11.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALIVA"))
        TxtMoneda12.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALCOMPRA"))

        TxtMoneda23.DataBindings.Add(New Binding("Text", dtDescripcion, "BASEIMPONIBLE"))

        TxtMoneda29.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTEORDENPAGO"))
        TxtMoneda33.DataBindings.Add(New Binding("Text", dtDescripcion, "IMPORTERETENCION"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "MODALIDADPAGO"))
        Label62.DataBindings.Add(New Binding("Text", dtDescripcion, "USUARIO"))
        TextBox28.DataBindings.Add(New Binding("TEXT", dtDescripcion, "VERIFICADO"))


        ' Only the exact text "1" checks the box; an empty or any other value leaves it unchecked.
        If TextBox28.Text = "1" Then CheckBox1.Checked = True Else CheckBox1.Checked = False

        ' The bindings are removed again so that the next search can add them without duplicates.
        ' From here on, the code reads the controls as plain fields.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' Each amount control receives its own bound text through TextoSQL, the same call the
        ' loaders below use for raw database values.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        TxtMoneda29.TextoSQL(TxtMoneda29.Text)
        TxtMoneda33.TextoSQL(TxtMoneda33.Text)

        CargaPorcentajePrecio()

        ' The detail grid reloads only when actualizaDetalle is set; otherwise the current lines
        ' stay.
        If actualizaDetalle Then CargaDetalle()

        '#####################################################################################################

        cuentacuota = 0
        ' cuentacuota is reset just above because CargaFacturaPagar increments it per installment
        ' and uses the count 1 to capture the first due date.
        CargaFacturaPagar()
        CargaOrdenCompra()
        CargaGastoCompra()

        ' MODALIDADPAGO "1" selects the second option and disables the payment-form button. Any
        ' other value, empty included, selects the first option and enables the button.
        If TextBox13.Text = "1" Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
            cmdFormaPago.Enabled = False
        Else
            RadioButton1.Checked = True
            RadioButton2.Checked = False
            cmdFormaPago.Enabled = True
        End If

        CargarTarjetas()
        CargarDsnBinds()
        CargarSimCardBinds()
        CargarRangoGenerados()
        CargarFormaDePago()
        CargarTipoGasto()

        ' The branch code is taken from the Tag that was bound earlier in this method.
        COD_SUCURSAL = TextBox8.Tag

    End Sub
    ''' <summary>
    ''' Loads the payment installments of the voucher numbered in TextBox1. For each row it fills
    ''' the entry controls and appends them with MakeDataSetPaganza. With three installments,
    ''' cuentacuota ends at 3 and fechaPV holds the first row's due date.
    ''' </summary>
    Public Sub CargaFacturaPagar()
        dr = drfacpag(Val(TextBox1.Text))
        limpiardetallepago()
        Try
            While dr.Read
                TxtMoneda16.Text = dr.Item("cuota")
                TxtMoneda13.Text = dr.Item("importe")
                TextBox25.Text = dr.Item("vencimiento")
                ' The raw amount is assigned first and then passed through TextoSQL.
                TxtMoneda13.TextoSQL(TxtMoneda13.Text)
                cuentacuota = cuentacuota + 1
                If cuentacuota = 1 Then fechaPV = TextBox25.Text
                MakeDataSetPaganza()
                ' The entry controls are cleared after each append, so the next row starts empty.
                limpiaFormaPago()
            End While
        Finally
            ' Finally closes the reader and styles the grid even when a row throws.
            dr.Close()
            MakeDataStylePaganza()     'mewtodo para formatear el datagrid
        End Try
    End Sub
    ''' <summary>
    ''' Loads the purchase orders linked to the voucher in TextBox1. Text holds the visible number
    ''' and Tag holds the code, and AgregarNuevaOrden takes each row from these controls.
    ''' </summary>
    Public Sub CargaOrdenCompra()
        dr = drOrdenCompra(Val(TextBox1.Text))
        LimpiarOrdenCompra() 'LIMPIAR CAMPOS DE CARGA
        Try
            While dr.Read 'CASO CONTRARIO PREGUNTA FILA POR FILA
                TextBox14.Text = dr.Item("COMPROBANTE")
                TextBox14.Tag = dr.Item("CODCOMPROBANTE")
                TextBox15.Text = dr.Item("NUMORDENCOMPRA")
                TextBox15.Tag = dr.Item("CODORDENCOMPRA")
                MakeDataSetOrdenCompra()
                AgregarNuevaOrden()

            End While
        Finally
            dr.Close() 'CERRAMOS EL OBJETO SQLDR ADO.NET
            MakeDataStyleOrdenCompra() 'LLAMAMOS AL METODO PARA ASIGNAR LAS PROPIEDADES AL GRID
        End Try

    End Sub
    ''' <summary>
    ''' Loads the extra expenses of the voucher. Each expense's currency, two exchange rates and
    ''' amount go through the entry controls before AgregarNuevoGasto appends them.
    ''' </summary>
    Public Sub CargaGastoCompra()
        dr = drGastoCompra(Val(TextBox1.Text))
        LimpiarGastoCompra() 'LIMPIAR CAMPOS DE CARGA
        Try
            While dr.Read 'CASO CONTRARIO PREGUNTA FILA POR FILA
                TextBox16.Tag = dr.Item("CODGASTO")
                TextBox16.Text = dr.Item("NUMGASTO")
                TextBox17.Tag = dr.Item("CODMONEDA")
                TextBox17.Text = dr.Item("NUMMONEDA")
                TxtMoneda18.TextoSQL(dr.Item("COTIZACION1"))
                TxtMoneda19.TextoSQL(dr.Item("COTIZACION2"))
                TxtMoneda21.TextoSQL(dr.Item("IMPORTE"))
                MakeDataSetGastoCompra()
                AgregarNuevoGasto()
            End While
        Finally
            dr.Close() 'CERRAMOS EL OBJETO SQLDR ADO.NET
            MakeDataStyleGastoCompra() 'LLAMAMOS AL METODO PARA ASIGNAR LAS PROPIEDADES AL GRID
        End Try

    End Sub

    ''' <summary>
    ''' Loads the price percentages per customer type. After the reader closes, the grid is bound
    ''' when rows exist and its last row becomes current; with 4 rows the cell (3, 0) is selected.
    ''' </summary>
    Public Sub CargaPorcentajePrecio()
        dr = drPorcentajePrecio(Val(TextBox1.Text))
        LimpiarPorcentajePrecio()

        Try
            While dr.Read
                TextBox18.Tag = dr.Item("CODTIPOCLIENTE")
                TextBox18.Text = dr.Item("NUMTIPOCLIENTE")
                Label48.Text = dr.Item("DESTIPOCLIENTE")
                TxtMoneda22.TextoSQL(dr.Item("PORCENTAJE"))
                MakeDataSetPorcentajePrecio()
                AgregarNuevoPorcentaje()
            End While
        Finally
            dr.Close()             'cerramos el objeto dataread ado.net
            MakeDataStylePorcentajePrecio()
            Try
                If detPorcentajePrecio.Rows.Count <> 0 Then
                    dgPorcentajePrecio.DataSource = myDataSet.Tables("detPorcentajePrecio")
                    Dim vbFil As Integer = detPorcentajePrecio.Rows.Count - 1
                    Dim dgCelda As New DataGridCell(vbFil, 0)
                    dgPorcentajePrecio.CurrentCell = dgCelda
                Else
                    ' With no rows, the styles and the data source are removed so that the grid
                    ' shows nothing.
                    dgPorcentajePrecio.TableStyles.Clear()
                    dgPorcentajePrecio.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Binding errors are shown to the user and not rethrown.
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub
    ''' <summary>
    ''' With tipo 0, the detail is cleared and this voucher's lines are loaded. Any other tipo loads
    ''' the lines of the purchase order whose code is in TextBox15.Tag without clearing, so those
    ''' lines are appended to the current detail.
    ''' </summary>
    Public Sub CargaDetalle(Optional ByVal tipo As Integer = 0)
        If tipo = 0 Then
            limpiarDetalle()
            dr = sentCompras.drDetalle(Val(TextBox1.Text), tipo)
        Else
            dr = sentCompras.drDetalle(Val(TextBox15.Tag), 1)
        End If

        Try
            While dr.Read
                TxtMoneda17.Text = dr.Item("IVA")
                TxtMoneda20.TextoSQL(dr.Item("COHEFICIENTE"))
                TextBox10.Tag = dr.Item("CODMONEDA")
                ' The product currency is placed in TextBox10.Tag before the two rate methods run.
                ' TextBox10.Text is overwritten with the description only afterwards.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                Fecha3.Text = dr.Item("FECHAVCTO")

                TextBox45.Text = dr.Item("LOTE")
                CodigoLinea.Text = dr.Item("CODLINEA")
                TxtMoneda3.TextoSQL(dr.Item("CANTIDADCOMPRA"))
                ' The quantity and price are read back from the controls after TextoSQL, so the
                ' arithmetic uses the values the controls now hold.
                Dim Cnt As Decimal = CDec(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(dr.Item("COSTOBRUTO"))
                Dim PrecioIVA As Decimal = CDec(TxtMoneda4.Text)
                TxtMoneda25.TextoSQL(dr.Item("COSTOPROMEDIO"))
                TxtMoneda28.TextoSQL(dr.Item("COSTOPROMEDIOMAESTRO"))
                TxtMoneda34.TextoSQL(dr.Item("PORCENDES"))
                TextBox35.Text = dr.Item("NUMSUCURSAL")
                TextBox35.Tag = dr.Item("CODSUCURSAL")
                If tipo <> 0 Then
                    ' Order lines in a currency other than the voucher's (TextBox6.Tag) are
                    ' converted through a common rate. With cost 10, order rate 7000 and
                    ' TxtMoneda1 at 1, the new price is 70000. TxtMoneda1 must hold a nonzero
                    ' rate.
                    If Not (dr.Item("MONEDAORDEN") = TextBox6.Tag) Then
                        'Cambio de precio usando la cotizacion
                        Dim CotMon As Decimal = CDec(TxtMoneda1.Text)
                        Dim NuevoPrecioIVA As Decimal = (dr.Item("COSTOBRUTO") * dr.Item("COTIZACION")) / CotMon
                        TxtMoneda4.TextoSQL(NuevoPrecioIVA)
                        PrecioIVA = CDec(TxtMoneda4.Text)
                    End If

                End If

                ' The line total goes to the taxed column when IVA is above zero, and to the
                ' exempt column otherwise. With quantity 3, price 1000 and IVA 10, TxtMoneda6 gets
                ' 3000 and TxtMoneda5 gets 0.
                If dr.Item("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(PrecioIVA * Cnt)
                Else
                    TxtMoneda5.TextoSQL(PrecioIVA * Cnt)
                    TxtMoneda6.Text = 0
                End If
                ' Both columns then go through TextoText, including the one that was set to 0
                ' directly.
                TxtMoneda5.TextoText(TxtMoneda5.Text)
                TxtMoneda6.TextoText(TxtMoneda6.Text)

                MakeDataSet()
                agregarNuevoDetalle()
            End While
        Finally
            dr.Close()             'cerramos el objeto dataread ado.net
            MakeDataStyle()
            Try
                ' As in the other loaders, the grid shows the table and moves to its last row, or
                ' is emptied when no lines were loaded.
                If detCompra.Rows.Count <> 0 Then
                    dgDetalle.DataSource = myDataSet.Tables("detCompra")
                    Dim vbFil As Integer = detCompra.Rows.Count - 1
                    Dim dgCelda As New DataGridCell(vbFil, 0)
                    dgDetalle.CurrentCell = dgCelda
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub


#End Region

#Region " Botones de NAvegacion "

    ''' <summary>
    ''' Each toolbar button only hands off to the form method of the same action.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' Cancelar runs only after a Yes, and the popup confirms the cancellation.
        If MsgBox("¿Desea Cancelar la Carga del Comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compra") = MsgBoxResult.Yes Then
            Cancelar()
            Mensaje("Operación Cancelada", WinPopup1)
        End If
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

#End Region

#Region " Metodos Detalle "

    'boton para buscar articulos
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        ' The button writes the marker "linea" into txtFocus and moves focus there. It does not
        ' search by itself.
        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub Zoom2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.Click

        ' Opens the product search. A key of 0 means nothing was chosen, so the line fields change
        ' only for a nonzero key. Focus returns to TextBox9 either way.
        MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox9.Tag = MdBuscador.Campo_clave_tablas
            TextBox9.Text = MdBuscador.Campo_numero_tablas
            TextBox10.Text = MdBuscador.Campo_descripcion_tablas
        End If
        'asigno el rotulo de la linea(producto) 
        TextBox9.Focus()


    End Sub

    ''' <summary>
    ''' Linea is the 1-based number of the selected line, and 0 means none. With 0, the method only
    ''' refreshes the grid at the end.
    ''' </summary>
    Private Sub EliminarDetalle()

        Dim vbarreglo As Integer
        If Linea <> 0 Then
            Dim Mensaje As New frmMensaje
            With Mensaje
                .lblMensaje.Text = "Desea eliminar el detalle del comprobante"
                .ShowDialog()
            End With

            If Mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then


                Dim dsDetalleCompra As New DataSet
                ' The line number becomes a 0-based row index, and Linea is reset so that a
                ' repeated call does nothing until a new selection.
                vbarreglo = Linea - 1
                Linea = 0
                'cuando elimino una fila de la tabla - es un metodo de DataTabla

                Try
                    detCompra.Rows(vbarreglo).Delete()

                    '####################################################################################################################################################
                    '############################## PARA ELIMINAR EL DETALLE DE TARJETAS ################################################################################
                    '####################################################################################################################################################

                    detTarjeta.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' The view is filtered to the deleted line's product, TextBox9.Tag. Each pass
                    ' deletes at index i and then steps i and the bound back, so index 0 is
                    ' deleted every time. The For limit is fixed at the start, so the inner If
                    ' ends the loop: with 3 matches, row 0 is deleted three times and then the
                    ' check 0 <= -1 exits.
                    Dim rowadetTarjetaCount As Long
                    rowadetTarjetaCount = detTarjeta.DefaultView.Count - 1
                    Dim i As Long
                    For i = 0 To rowadetTarjetaCount
                        If i <= rowadetTarjetaCount Then
                            detTarjeta.DefaultView.Delete(i)
                            rowadetTarjetaCount = rowadetTarjetaCount - 1
                            'Resto 1 a la posicion del indice para recargar todo el detalle debido a que después del Delete disminuye 
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next
                    ' The filter is cleared so that the counts and renumbering below see every
                    ' row.
                    detTarjeta.DefaultView.RowFilter = ""

                    If detTarjeta.Rows.Count = 0 Then
                        dgTarjeta.DataSource = Nothing
                    Else
                        'recorremos el detalle de la tarjeta para actualizar el campo "Lin" 
                        Dim tarjeta As Integer
                        ' The remaining card rows get Lin numbered again from 1 to n with no gaps.
                        For tarjeta = 0 To detTarjeta.Rows.Count - 1
                            detTarjeta.Rows(tarjeta)("Lin") = tarjeta + 1
                        Next
                    End If
                    '####################################################################################################################################################
                    '############################## PARA ELIMINAR EL DETALLE DE SIMCAR ##################################################################################
                    '####################################################################################################################################################

                    detSimcard.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' SIM card rows of the same product are removed with the same delete-at-zero
                    ' loop.
                    Dim rowadetSimcardCount As Long
                    rowadetSimcardCount = detSimcard.DefaultView.Count - 1
                    For i = 0 To rowadetSimcardCount
                        If i <= rowadetSimcardCount Then
                            detSimcard.DefaultView.Delete(i)
                            rowadetSimcardCount = rowadetSimcardCount - 1
                            'Resto 1 a la posicion del indice para recargar todo el detalle debido a que después del Delete disminuye 
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next

                    ' The filter is cleared, and the grid is emptied or renumbered as with the
                    ' cards.
                    detSimcard.DefaultView.RowFilter = ""
                    If detSimcard.Rows.Count = 0 Then
                        dgSimcard.DataSource = Nothing
                    Else
                        'recorremos el detalle de la Simcard para actualizar el campo "Lin" 
                        Dim simcard As Integer
                        For simcard = 0 To detSimcard.Rows.Count - 1
                            detSimcard.Rows(simcard)("Lin") = simcard + 1
                        Next
                    End If
                    '####################################################################################################################################################
                    '############################## PARA ELIMINAR EL DETALLE DE DSN ################################################################################
                    '####################################################################################################################################################
                    detDsn.DefaultView.RowFilter = "CodProducto = " & TextBox9.Tag & " "
                    ' DSN rows of the same product are removed the same way.
                    Dim rowadetDsnCount As Long
                    rowadetDsnCount = detDsn.DefaultView.Count - 1
                    For i = 0 To rowadetDsnCount
                        If i <= rowadetDsnCount Then
                            detDsn.DefaultView.Delete(i)
                            rowadetDsnCount = rowadetDsnCount - 1
                            'Resto 1 a la posicion del indice para recargar todo el detalle debido a que después del Delete disminuye 
                            i = i - 1
                        Else
                            Exit For
                        End If
                    Next

                    ' The filter is cleared before counting, and the remaining DSN rows are
                    ' renumbered.
                    detDsn.DefaultView.RowFilter = ""
                    If detDsn.Rows.Count = 0 Then
                        dgDsn.DataSource = Nothing
                    Else
                        'recorremos el detalle del DSN para actualizar el campo "Lin" 
                        Dim odsn As Integer
                        For odsn = 0 To detDsn.Rows.Count - 1
                            detDsn.Rows(odsn)("Lin") = odsn + 1
                        Next
                    End If

                Catch ex As Exception
                    ' Any error during the deletions is only shown, and the renumbering continues.
                    MsgBox(ex.ToString)
                End Try

                Dim p As Integer
                ' The purchase lines are renumbered so that Lin again runs 1 to n, matching the
                ' Linea scheme used for selection.
                For p = 0 To detCompra.Rows.Count - 1
                    detCompra.Rows(p)("Lin") = p + 1
                Next
                ' The state flags are set and the totals are recomputed after the removal.
                EstadoDetalle = 0
                EstadoDetalle8 = 1
                MakeTotales()

                'me aseguro de habilitar el grupo de carga en el caso de eliminar todo el detalle
                If detCompra.Rows.Count = 0 Then
                    ' With every line gone, the entry group is enabled again so that new lines can
                    ' be loaded.
                    GroupBox2.Enabled = True
                End If

            Else
                ' On No, the selection is cleared and focus returns to the product code.
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            '#####CALCULAMOS EL NUEVO TOTAL DEL DETALLE
            agregarNuevoDetalle()
            ' The dialog is disposed only after its DialogResult has been read.
            Mensaje.Dispose()
        End If
        ' The grid refresh runs in every case, even when no line was selected.
        If detCompra.Rows.Count <> 0 Then
            dgDetalle.DataSource = myDataSet.Tables("detCompra")
            Dim vbFil As Integer = detCompra.Rows.Count - 1
            Dim dgCelda As New DataGridCell(vbFil, 0)
            dgDetalle.CurrentCell = dgCelda
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
    End Sub
#End Region

#Region " Vuelve imagenes de toolBar a la normalidad "

    ''' <summary>
    ''' Each toolbar icon is a pair: moving over the normal image swaps in the highlighted one, and
    ''' leaving the highlighted one swaps back. Click handlers sit on the highlighted images, such
    ''' as Zoom2 and Volcar2.
    ''' </summary>
    Private Sub Nuevo1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Nuevo1.MouseMove
        Nuevo1.Visible = False
        Nuevo2.Visible = True
    End Sub

    Private Sub Nuevo2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Nuevo2.MouseLeave
        Nuevo1.Visible = True
        Nuevo2.Visible = False
    End Sub

    Private Sub Zoom1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zoom1.MouseMove
        Zoom1.Visible = False
        Zoom2.Visible = True
    End Sub

    Private Sub Zoom2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Zoom2.MouseLeave
        Zoom1.Visible = True
        Zoom2.Visible = False
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

#End Region

#Region " Intercambiar Foco con Enter "

    ''' <summary>
    ''' Every detail entry field hands its focus event to MoverLinea with True.
    ''' </summary>
    Private Sub TextBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.GotFocus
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

#End Region

End Class
End Namespace

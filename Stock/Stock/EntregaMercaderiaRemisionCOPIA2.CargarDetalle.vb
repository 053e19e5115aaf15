' Loads a delivery remission into the form. It looks up whether the remission number typed in
' TextBox1 belongs to a sale or to a stock transfer, binds the header controls to the matching
' dataset, and then loads the product lines into the detEntrega grid. Each product line passes
' through the entry controls (TextBox9, TextBox10, TextBox12 and the TxtMoneda fields) before it
' is appended, and those controls are cleared afterwards. The stock checks use ValidarCantidad or
' Producto_Sucursal for the branch in TextBox17.Tag and honour StockNegativo only once
' CargarVentasConfig has loaded it.
Imports BD.Conexion
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Excel = Microsoft.Office.Interop.Excel
Imports Security_Web_API
Imports Security_Web_API.Models
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class EntregaMercaderiaRemisionCOPIA2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Numero is read before TextBox1 is overwritten. It therefore keeps the remission number,
    ''' while TextBox1 ends up holding the sale or transfer code that the detail loaders read.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dsMoverVentas.Dispose()
        dsMoverVentas.Clear()
        Dim Numero As Integer = Val(TextBox1.Text.Trim)
        ' venta and transf come from the same REMISION row, and ISNULL turns a missing code into
        ' 0, so 0 means "not this kind". A sale takes precedence: the transfer path is used only
        ' when venta is 0.
        venta = sentFuncion.ExecuteScalar("SELECT ISNULL(CODVENTA,0) As CODIGO FROM REMISION WHERE CODREMISION = " & Val(TextBox1.Text.Trim) & " ")
        transf = sentFuncion.ExecuteScalar("SELECT ISNULL(CODTRANSFERENCIA,0) AS CODIGO FROM REMISION WHERE CODTRANSFERENCIA IS NOT NULL AND CODREMISION = " & Val(TextBox1.Text.Trim) & " ")
        If venta <> 0 Then
            ' From here TextBox1 holds the sale code instead of the remission number, and
            ' CargarDetalle and Entrega_Ventas read it in that form. If neither venta nor transf
            ' is nonzero, TextBox1 keeps the remission number and no header is bound.
            TextBox1.Text = sentFuncion.ExecuteScalar("SELECT CASE WHEN CODVENTA IS NULL THEN CODPRESUPUESTO ELSE CODVENTA END AS CODIGO FROM REMISION WHERE CODREMISION = " & Val(TextBox1.Text.Trim) & " ")
        ElseIf transf <> 0 Then
            TextBox1.Text = sentFuncion.ExecuteScalar("SELECT ISNULL(CODTRANSFERENCIA,0) AS CODIGO FROM REMISION WHERE CODTRANSFERENCIA IS NOT NULL AND CODREMISION = " & Val(TextBox1.Text.Trim) & " ")
        End If
        ' Empty text after the lookup means no code was found, so only clearing is done.
        If TextBox1.Text = "" Then
            dsMoverVentas.Dispose()
            dsMoverVentas.Clear()
            LimpiarDatabinds()
        Else
            dsMoverVentas.Dispose()
            dsMoverVentas.Clear()
            If venta <> 0 Then
                ' The remission number (Numero) and the sale code (TextBox1) are passed
                ' separately. Every binding below refers to the dataset's table named "Table".
                dsMoverVentas = Me.sentEntregaMercaderia.DsRecorrerDescripcion(Numero, TextBox1.Text.Trim, Principal.EmpCodigo, venta)
                ' Sales show the customer and the seller controls (Label28, TextBox7, Label29);
                ' the transfer branch hides them.
                Label1.Text = "Cliente:"
                Label28.Visible = True
                TextBox7.Visible = True
                Label29.Visible = True
                TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCLIENTE"))
                TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCLIENTE"))
                Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CLIENTE"))
                TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRORE"))
                TextBox35.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTERE"))       'Aquii
                Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTERE"))
                TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
                TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))       'Aquii
                Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
                TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENTA"))
                TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAVENTA"))
                TextBox6.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DIRECCION"))
                TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENTA"))
                TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
                TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAENTREGA"))
                TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATERMINO"))
                TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODREMISION"))
                CheckBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.ESTADO"))

                DecimalMoneda()
                TextBox33.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
                TextBox33.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
                Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CHOFER"))
                TextBox32.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVEHICULO"))
                TextBox32.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVEHICULO"))
                Label53.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.VEHICULO"))
                TextBox7.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVENDEDOR"))
                TextBox7.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVENDEDOR"))
                Label29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESVENDEDOR"))
                TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSAL"))
                TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSAL"))
                Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESSUCURSAL"))
                ' CheckBox2's state comes from ESTADO through its Tag: 0 unchecks and any other
                ' value checks. This relies on the binding having already copied ESTADO into Tag
                ' when it was added.
                If CheckBox2.Tag = 0 Then
                    CheckBox2.Checked = False
                Else
                    CheckBox2.Checked = True
                End If
                cmb_motivoemision.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.TIPOEMSION"))
                ' Val converts the bound TIPOEMSION value to select the motive; an empty or
                ' non-numeric Tag gives 0.
                cmb_motivoemision.SelectedValue = Val(cmb_motivoemision.Tag)
                ' A temporary label is parented to the form so it gets the form's BindingContext,
                ' which lets its Tag receive the "electronico" flag. It is disposed as soon as the
                ' flag has been read.
                With New System.Windows.Forms.Label
                    .Enabled = True
                    .Parent = Me
                    .Visible = True
                    .DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.electronico"))
                    ' The electronic-document status line is shown only when the flag equals 1.
                    ' Its text is still queried for every sale remission, using Numero and the
                    ' sale variant of the data table (True).
                    lblDatoComprobanteDE.Visible = .Tag = 1
                    lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(Numero), FacturacionElectronica.NotaRemisionDE.getDatosTabla(True))
                    .Dispose()
                End With
                ' The header values needed here (checkbox, motive combo, electronic flag) have
                ' already been read, so the bindings can be dropped before the detail lines load.
                LimpiarDatabinds()
                CargarDetalle()
            ElseIf transf <> 0 Then
                ' In the transfer branch the customer fields show the destination branch and
                ' TextBox17 shows the origin branch. TextBox4 shows the transfer number rather
                ' than a sale number.
                dsMoverVentas = Me.sentEntregaMercaderiaManualDE.DsRecorrerDescripcionTransferencia(Numero, TextBox1.Text.Trim, Principal.EmpCodigo, venta)
                Label1.Text = "Sucursal Destino:"
                Label28.Visible = False
                TextBox7.Visible = False
                Label29.Visible = False
                TextBox2.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALDESTINO"))
                TextBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODSUCURSALDESTINO"))
                Label19.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.SUCURSALDESTINO"))
                TextBox35.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRORE"))
                TextBox35.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTERE"))       'Aquii
                Label57.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTERE"))
                TextBox3.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTIPOCOMPRO"))
                TextBox3.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCOMPROBANTE"))       'Aquii
                Label20.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.DESCOMPROBANTE"))
                TextBox4.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMTRASNFERENCIA"))
                TextBox5.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATRANSFERENCIA"))
                TextBox4.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODTRANSFERENCIA"))
                TextBox29.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMREMISION"))
                TextBox30.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHAENTREGA"))
                TextBox31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.FECHATERMINO"))
                TextBox29.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODREMISION"))
                CheckBox2.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.ESTADO"))
                DecimalMoneda()
                TextBox33.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODCHOFER"))
                TextBox33.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMCHOFER"))
                Label54.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.CHOFER"))
                TextBox32.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.CODVEHICULO"))
                TextBox32.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMVEHICULO"))
                Label53.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.VEHICULO"))
                TextBox17.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.NUMSUCURSALORIGEN"))
                TextBox17.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.SUCURSALORIGEN"))
                Label31.DataBindings.Add(New Binding("Text", dsMoverVentas, "Table.SUCURSALORIGEN"))

                If CheckBox2.Tag = 0 Then
                    CheckBox2.Checked = False
                Else
                    CheckBox2.Checked = True
                End If
                cmb_motivoemision.DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.TIPOEMSION"))
                cmb_motivoemision.SelectedValue = Val(cmb_motivoemision.Tag)
                With New System.Windows.Forms.Label
                    .Enabled = True
                    .Parent = Me
                    .Visible = True
                    .DataBindings.Add(New Binding("Tag", dsMoverVentas, "Table.electronico"))
                    lblDatoComprobanteDE.Visible = .Tag = 1
                    ' The transfer variant of the status lookup passes False to getDatosTabla.
                    lblDatoComprobanteDE.Text = "Estado Comprobante Electronico: " & FacturacionElectronica.Configuracion.dSource.GetEstadoComprobante(Val(Numero), FacturacionElectronica.NotaRemisionDE.getDatosTabla(False))
                    .Dispose()
                End With
                LimpiarDatabinds()
                ' Transfer lines are loaded by CargarDetalletransf instead of CargarDetalle.
                CargarDetalletransf()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Warns when the quantity in TxtMoneda3 exceeds the stock of product TextBox9 in branch
    ''' TextBox17.Tag. The warning applies only when the product's ACTUALIZARSTOCK is 1 and
    ''' StockNegativo is 0. For example, a total of 10 against a stock of 7 warns, while 7 against 7
    ''' does not.
    ''' </summary>
    Public Sub verificastock()
        ' Empty text is replaced with 0 so the Decimal conversion below does not fail.
        If TxtMoneda3.Text.Length = 0 Then     'NUEVO
            TxtMoneda3.Text = 0                'NUEVO
        End If
        Dim total As Decimal = TxtMoneda3.Text

        Dim cantidad2 As Decimal
        Dim stock3 As Decimal
        dr3 = Me.sentEntregaMercaderia.Producto_Sucursal(Val(TextBox9.Tag), Me.TextBox17.Tag)
        ' ACTUALIZARSTOCK is looked up by barcode once per call, before the stock rows are read.
        Dim ActualizaStock As Long = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
        ' Every stock row returned is checked, so one message can appear for each row that falls
        ' short.
        While dr3.Read()
            cantidad2 = CDec(dr3.Item("cantidad"))
            'Nos encontramos que actualizan stock
            If ActualizaStock = 1 Then
                If total > cantidad2 And StockNegativo = 0 Then
                    men = " " & TextBox9.Text & "  Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                    agregarNuevoDetalle()
                    TextBox9.Focus()
                    MsgBox(men, MsgBoxStyle.Critical, "Remision")
                End If
            End If
        End While
        dr3.Close()

    End Sub
    ''' <summary>
    ''' Copies the company's sales settings into Principal's shared fields and into ControlLimite
    ''' and StockNegativo. The stock checks in this file read StockNegativo, so this should run
    ''' before them. If several rows come back, the last one wins; any error is swallowed and the
    ''' earlier values stay.
    ''' </summary>
    Sub CargarVentasConfig()
        Try
            dr2 = Me.sentEntregaMercaderia.BuscarConfiguracion(Principal.EmpCodigo)
            Try
                While dr2.Read()
                    Principal.VENCIMIENTOFACTURA = dr2.Item("VencimientoFactura")
                    Principal.PORCIENTODESCUENTO = dr2.Item("PorcientoDescuento")
                    ControlLimite = dr2.Item("ControlLimite")
                    Principal.MODIFICAPRECIO = dr2.Item("ModificaPrecio")
                    StockNegativo = dr2.Item("StockNegativo")
                End While
            Catch
            Finally
                ' dr2 is closed even when reading one of the fields fails.
                dr2.Close()
            End Try
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stock usable for codProducto in codSucursal; callers compare the result with the
    ''' requested quantity. A product with no stock row gives 0. When StockNegativo is 0, a stock of
    ''' 0 or less gives 0, and any other stock is returned as is. For example, a stock of 5 for a
    ''' request of 8 returns 5, and the caller reports a shortage. When negative stock is allowed,
    ''' the raw stock is returned, even if it is below zero.
    ''' </summary>
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal
        dr = Me.sentEntregaMercaderia.Producto_Sucursal(codProducto, codSucursal)
        If Not dr.HasRows Then
            dr.Close()
            Return 0
        Else
            ' Only the first stock row is read.
            dr.Read()
            Dim cantidadStock As Decimal = CDec(dr.Item("cantidad"))
            If StockNegativo = 0 Then
                If cantidadStock <= 0 Then
                    dr.Close()
                    Return 0
                Else
                    If cantidad > cantidadStock Then
                        dr.Close()
                        Return cantidadStock
                    End If
                End If
            End If
            dr.Close()
            Return cantidadStock
        End If
    End Function

    ''' <summary>
    ''' Loads the lines of the sale in TextBox1 into detEntrega and checks each one against the
    ''' stock of the origin branch. The first shortage discards every line loaded so far.
    ''' </summary>
    Private Sub CargarDetallePedidokk(ByVal codPedido As Long)
        limpiarDetalle()
        myDataSet = New DataSet

        dr = Me.sentEntregaMercaderia.drDetalleVentas2(Val(TextBox1.Text), presu)

        MakeTable()
        MakeTableDetVenta()
        Dim cantidad2 As Decimal
        Dim stock3 As Decimal
        Try
            While dr.Read()
                ' Each line is placed in the entry controls, appended by MakeDataSet and then
                ' cleared by limpiarDetalle, so the order fill, append, clear has to hold.
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("CODENTREGA")
                Dim linea As Integer = dr.Item("LINEANUMERO")
                Dim cod As String
                cod = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda2.Text = dr.Item("CANTIDADENTREGA")
                ' TxtMoneda4 receives what Entrega_Ventas returns for this product and the sale
                ' code in TextBox1.
                TxtMoneda4.Text = Me.sentEntregaMercaderiaManualDE.Entrega_Ventas(cod, TextBox1.Text, venta)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL("0")

                Dim stockActual2 As Decimal = ValidarCantidad(Val(TextBox9.Tag), TextBox17.Tag, TxtMoneda3.Text)
                Dim cantidadVenta As Decimal = CDec(TxtMoneda3.Text)
                ' A shortage aborts the whole load: the message is shown, the table is emptied and
                ' focus moves to TextBox4.
                If stockActual2 < cantidadVenta Then
                    Dim nombreProducto2 As String = Principal.funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo, True)
                    men = " El producto " & nombreProducto2 & " no tiene stock suficiente."
                    agregarNuevoDetalle()
                    TextBox9.Focus()
                    MsgBox(men, MsgBoxStyle.Critical, "Remision")
                    limpiarDetalle()
                    detEntrega.Rows.Clear()
                    TextBox4.Focus()
                    ' The reader is closed here because the Finally block of this method does not
                    ' close it.
                    dr.Close()
                    Exit Sub
                End If
                MakeDataSet(linea)
                limpiarDetalle()
            End While
            dr.Close()
        Finally
            ' Finally also runs on the abort path, so the grid is bound to the then-empty table,
            ' and the last row is selected otherwise.
            MakeDataStyle()
            dgDetalle.DataSource = detEntrega
            dgDetalle.CurrentRowIndex = detEntrega.Rows.Count - 1
        End Try

    End Sub

    ''' <summary>
    ''' Same load and stock check as CargarDetallePedidokk, but the lines come from a DataTable
    ''' returned by drDetallecompro and are appended with MakeDataSet2. Rows from any earlier load
    ''' are cleared first.
    ''' </summary>
    Sub CargarDetalleRemision()
        Dim ult As Integer
        Dim Cantidad As Decimal
        Dim Existencia As Decimal
        Dim nombreProducto As String
        Dim I As Integer
        Dim numero As Long = 0
        Dim receta As Long = 0
        Dim dt2 As DataTable
        detEntrega.Rows.Clear()
        dt2 = Me.sentEntregaMercaderia.drDetallecompro(Val(TextBox1.Text), presu)
        limpiarDetalle()

        Try
            For I = 0 To dt2.Rows.Count - 1
                TextBox9.Tag = dt2.Rows(I)("CODPRODUCTO")
                TextBox9.Text = dt2.Rows(I)("CODIGOBARRA")
                TextBox10.Text = dt2.Rows(I)("DESPRODUCTO")
                TextBox12.Text = dt2.Rows(I)("CODENTREGA")
                Dim cod As String
                cod = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                TxtMoneda3.Text = dt2.Rows(I)("CANTIDADVENTA")
                TxtMoneda2.Text = dt2.Rows(I)("CANTIDADENTREGA")
                TxtMoneda4.Text = Me.sentEntregaMercaderiaManualDE.Entrega_Ventas(cod, TextBox1.Text, venta)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL("0")
                Dim stockActual As Decimal
                stockActual = ValidarCantidad(Val(TextBox9.Tag), TextBox17.Tag, TxtMoneda3.Text)

                stockActual = ValidarCantidad(Val(TextBox9.Tag), TextBox17.Tag, TxtMoneda3.Text)

                Cantidad = CDec(TxtMoneda3.Text)


                ' As in the other loader, the first line short of stock stops the loop and empties
                ' detEntrega.
                If stockActual < Cantidad Then
                    nombreProducto = Principal.funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo, True)
                    men = " El producto " & nombreProducto & " no tiene stock suficiente."
                    agregarNuevoDetalle()
                    TextBox9.Focus()
                    MsgBox(men, MsgBoxStyle.Critical, "Remision")
                    limpiarDetalle()
                    detEntrega.Rows.Clear()
                    TextBox4.Focus()
                    ' Exiting needs no reader cleanup here because the lines come from a
                    ' DataTable.
                    Exit Sub
                End If
                MakeDataSet2(0)
                limpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detEntrega
            ' When no line was added, either because the table was empty or because of a shortage,
            ' the grid's table styles and data source are removed so the grid shows nothing.
            If (detEntrega.Rows.Count) <> 0 Then
                ult = detEntrega.Rows.Count - 1
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the lines with no stock check: every line returned by drDetalleVentas2 is appended
    ''' through MakeDataSet(0).
    ''' </summary>
    Sub CargarDetalleComprobante()
        limpiarDetalle()
        myDataSet = New DataSet

        dr = Me.sentEntregaMercaderia.drDetalleVentas2(Val(TextBox1.Text), presu)

        MakeTable()
        MakeTableDetVenta()
        Dim cantidad2 As Decimal
        Dim stock3 As Decimal
        Try
            While dr.Read()
                TextBox9.Tag = dr.Item("CODPRODUCTO")
                TextBox9.Text = dr.Item("CODIGOBARRA")
                TextBox10.Text = dr.Item("DESPRODUCTO")
                TextBox12.Text = dr.Item("CODENTREGA")

                Dim cod As String
                cod = sentFuncion.Descripcion_Tabla("CodProducto", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
                TxtMoneda3.Text = dr.Item("CANTIDADVENTA")
                TxtMoneda2.Text = dr.Item("CANTIDADENTREGA")
                TxtMoneda4.Text = Me.sentEntregaMercaderiaManualDE.Entrega_Ventas(cod, TextBox1.Text, venta)
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda2.TextoSQL(TxtMoneda2.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda13.TextoSQL("0")

                ' A quantity left empty after TextoSQL is set to 0.
                If TxtMoneda3.Text.Length = 0 Then     'NUEVO
                    TxtMoneda3.Text = 0                'NUEVO
                End If
                Dim cantidadList As Decimal = TxtMoneda3.Text - TxtMoneda2.Text       'NUEVO
                MakeDataSet(0)
                limpiarDetalle()
            End While
        Finally
            ' Closing the reader in Finally releases it even if loading a line throws.
            dr.Close()
            MakeDataStyle()
            MakeDataStyleDetVentas()
            ' An error while binding the grid is shown in a message box rather than passed to the
            ' caller.
            Try
                MakeDataStyle()
                dgDetalle.DataSource = detEntrega
                dgDetalle.CurrentRowIndex = detEntrega.Rows.Count - 1
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

    End Sub

End Class
End Namespace

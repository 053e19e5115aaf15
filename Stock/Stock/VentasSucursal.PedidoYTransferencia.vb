' Builds the sale detail in several ways and prepares the documents tied to a sale. Pending order
' lines are copied into the entry controls one at a time and pushed through MakeDataSet(0), then
' shown in dgDetalle. A current list price is picked by passes that match less and less, and
' branch stock is checked against a requested quantity. A global discount percentage is applied to
' every row of detVentas. The code also searches earlier sales of the chosen client, offers a
' remission, and copies rows marked for branch "002" into a freshly built detTransferencias before
' inserting a transfer.
Imports System.Data.SqlClient
Imports Stock.Funcion
Imports System.Math
Imports Stock.BD
Namespace Stock
Partial Public Class VentasSucursal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the sale detail from detPedidoNo, using only rows whose Estado is "A" and their
    ''' pending quantity CANTIDADPEN. Each row is loaded into the entry controls, MakeDataSet(0) is
    ''' called, and limpiarDetalle runs so the next row starts from blank controls.
    ''' </summary>
    Public Sub CargarDetalleVentaPedidoNoCubierto()
        Dim index As Integer
        Dim PrecioVenta As Decimal
        Dim CantidadVenta As Decimal


        ' Clearing both the controls and detVentas first means the grid ends up holding only the
        ' order lines, never leftovers from a previous sale.
        Call limpiarDetalle() : detVentas.Rows.Clear()

        Try

            For index = 0 To detPedidoNo.Rows.Count - 1
                If detPedidoNo.Rows(index).Item("Estado") = "A" Then
                    TextBox9.Tag = detPedidoNo.Rows(index).Item("CODPRODUCTO")
                    TextBox9.Text = detPedidoNo.Rows(index).Item("CODIGOBARRA")
                    TextBox10.Text = detPedidoNo.Rows(index).Item("DESPRODUCTO")
                    CantidadVenta = detPedidoNo.Rows(index).Item("CANTIDADPEN")
                    TxtMoneda3.TextoSQL(CStr(CantidadVenta))
                    PrecioVenta = detPedidoNo.Rows(index).Item("PRECIOVENTABRUTO")
                    TxtMoneda4.TextoSQL(CStr(PrecioVenta))

                    ' A taxed row puts its line total in TxtMoneda6 and zero in TxtMoneda5, and an
                    ' untaxed row does the reverse. With price 1500, quantity 3 and canDecimales
                    ' 0, the value stored is 4500.
                    If detPedidoNo.Rows(index).Item("IVA") > 0 Then
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(PrecioVenta * CantidadVenta, canDecimales))
                    Else
                        TxtMoneda5.TextoSQL(Math.Round(PrecioVenta * CantidadVenta, canDecimales))
                        TxtMoneda6.Text = 0
                    End If

                    TextBox10.Tag = detPedidoNo.Rows(index).Item("CODMONEDA")
                    TxtMoneda18.TextoSQL(detPedidoNo.Rows(index).Item("COSTOULTIMO"))
                    TxtMoneda28.TextoSQL(detPedidoNo.Rows(index).Item("COSTOPROMEDIO"))
                    TxtMoneda19.TextoSQL(detPedidoNo.Rows(index).Item("IVA"))
                    TxtMoneda29.TextoSQL(detPedidoNo.Rows(index).Item("DESCUENTO"))
                    TxtMoneda21.TextoSQL(detPedidoNo.Rows(index).Item("DESCUENTO"))
                    TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                    TxtMoneda20.TextoSQL(detPedidoNo.Rows(index).Item("COHEFICIENTE"))
                    TxtMoneda30.TextoSQL(detPedidoNo.Rows(index).Item("PORCENCOMI"))
                    ' These run after the currency code is placed in TextBox10.Tag and before
                    ' MakeDataSet(0), so each row is added with its own currency data.
                    Call DecimalCotizacionProducto()
                    Call CotizacionMonedaProducto()
                    precioventalista = detPedidoNo.Rows(index).Item("PRECIOVENTALISTA")
                    Call MakeDataSet(0)
                    Call limpiarDetalle()
                End If

            Next

        Finally
            ' The outer Try has no Catch, so the grid is refreshed even when the loop throws, and
            ' the exception then still propagates to the caller.
            MakeDataStyle()
            Try

                ' With rows, the grid is rebound and the current cell moves to column 0 of the
                ' last row. With none, styles and the data source are cleared so the grid shows
                ' nothing.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    Dim i As Integer = detVentas.Rows.Count - 1
                    Dim cCell As New DataGridCell(i, 0)
                    dgDetalle.CurrentCell = cCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Loads the product's prices for this company and branch and looks for one in list
    ''' CODIGO_LISTA over up to five passes. Pass 1 needs the sale currency (TextBox6.Tag) and the
    ''' priority (TextBox14.Tag). Pass 2 needs the sale currency only. Passes 3 and 4 take the
    ''' currencies in TextBox15.Tag and TextBox16.Tag, and pass 5 takes any currency. The first pass
    ''' that matches sets precioventalistaActual, and with no match it stays 0.
    ''' </summary>
    Public Sub SugerirPrecioActual(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim i As Integer
        Dim z As Integer
        Dim PREVENTAACTUALBRUTO As Decimal
        Dim pv As Decimal
        Dim cant As Decimal
        Dim cant2 As Decimal
        Dim ds As DataSet
        Dim codmoneda As Long

        Dim _codListaPrecio As Long
        _codListaPrecio = CODIGO_LISTA

        ds = sentVentas.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = ds.Tables("Table")

        PREVENTAACTUALBRUTO = 0
        z = 1

        ' A match sets z to 5, and the z += 1 at the bottom makes it 6, which ends the While after
        ' the current pass.
        While z <= 5
            For i = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(i).Item("codmoneda")
                Call DecimalPrecio(codmoneda)
                Call CotizacionMonedaPrecio(codmoneda)

                ' The raw price goes through txtPrecio for every row, so pv is read back from the
                ' text box before the row is tested.
                txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                pv = txtPrecio.Text
                Dim codListaFila As Decimal = detPrecio.Rows(i).Item("codlista")
                Select Case z
                    'Precio a Actualizar segun Moneda y cod Prioridad
                    Case 1
                        If detPrecio.Rows(i).Item("codlista") = _codListaPrecio And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag And detPrecio.Rows(i).Item("codprioridad") = TextBox14.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            PREVENTAACTUALBRUTO = txtPrecio.Text
                            z = 5
                            Exit For
                        End If
                    Case 2
                        If detPrecio.Rows(i).Item("CODLISTA") = _codListaPrecio And detPrecio.Rows(i).Item("codmoneda") = TextBox6.Tag Then
                            txtPrecio.Text = detPrecio.Rows(i).Item("precioventa")
                            PREVENTAACTUALBRUTO = txtPrecio.Text
                            z = 5
                            Exit For
                        End If

                    Case 3
                        If detPrecio.Rows(i).Item("CODLISTA") = _codListaPrecio And detPrecio.Rows(i).Item("codmoneda") = TextBox15.Tag Then
                            cant = TxtMoneda1.Text
                            cant2 = TxtMoneda24.Text
                            ' A price in another currency is converted as pv × TxtMoneda24 ÷
                            ' TxtMoneda1 and adjusted to canDecimales. For example, 10 × 7000 ÷ 1
                            ' gives 70000. A zero in TxtMoneda1 throws DivideByZeroException for
                            ' Decimal.
                            txtPrecio.Text = sentFuncion.Ajuste((pv * cant2) / cant, canDecimales)
                            PREVENTAACTUALBRUTO = txtPrecio.Text
                            z = 5
                            Exit For
                        End If
                    Case 4
                        If detPrecio.Rows(i).Item("CODLISTA") = _codListaPrecio And detPrecio.Rows(i).Item("codmoneda") = TextBox16.Tag Then
                            cant = TxtMoneda1.Text
                            cant2 = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((pv * cant2) / cant, canDecimales)
                            PREVENTAACTUALBRUTO = txtPrecio.Text
                            z = 5
                            Exit For
                        End If

                    ' This case has no Exit For, so when several rows match the list in pass 5,
                    ' the last one scanned sets the price.
                    Case 5
                        If detPrecio.Rows(i).Item("CODLISTA") = _codListaPrecio Then
                            cant = TxtMoneda1.Text
                            cant2 = TxtMoneda24.Text
                            txtPrecio.Text = sentFuncion.Ajuste((pv * cant2) / cant, canDecimales)
                            PREVENTAACTUALBRUTO = txtPrecio.Text
                            z = 5
                        End If

                End Select
            Next i
            z += 1
        End While
        precioventalistaActual = PREVENTAACTUALBRUTO
    End Sub
    ''' <summary>
    ''' Locks only the branch, currency and TextBox18 fields. DesBloquearDatosDePedido unlocks more
    ''' fields and also re-enables the product entry controls.
    ''' </summary>
    Private Sub BloquearDatosDePedido()

        txtNumSucursal.ReadOnly = True
        TextBox6.ReadOnly = True
        TextBox18.ReadOnly = True


    End Sub

    Private Sub DesBloquearDatosDePedido()

        txtNumSucursal.ReadOnly = False
        TextBox6.ReadOnly = False
        TextBox2.ReadOnly = False
        TextBox7.ReadOnly = False
        TextBox18.ReadOnly = False

        TextBox9.ReadOnly = False
        TextBox9.Enabled = True
        TextBox10.Enabled = True
        TxtMoneda3.Enabled = True

    End Sub
    ''' <summary>
    ''' Returns the branch stock for the product, or 0 when the product has no stock row. If
    ''' StockNegativo is 0, stock at or below zero also returns 0. Otherwise the stored quantity
    ''' comes back as it is, even when negative. With stock 5, a request of 8 returns 5, and a
    ''' request of 3 also returns 5. The reader is closed on every return path.
    ''' </summary>
    Private Function ValidarCantidad(ByVal codProducto As Long, ByVal codSucursal As Long, ByVal cantidad As Decimal) As Decimal

        dr = sentVentas.Producto_Sucursal(codProducto, codSucursal)
        If Not dr.HasRows Then
            dr.Close()
            Return 0
        Else
            Dim dCantidad As Decimal
            dr.Read()
            dCantidad = dr.Item("cantidad")
            If StockNegativo = 0 Then
                If dCantidad <= 0 Then
                    dr.Close()
                    Return 0
                ElseIf cantidad > dCantidad Then
                    dr.Close()
                    Return dCantidad
                End If

            Else
                If cantidad > dCantidad Then
                End If
            End If
            dr.Close()
            Return dCantidad
        End If
    End Function
    ''' <summary>
    ''' Sets the voucher type to "FACE" when Validar_Tabla returns 1 for this branch and IP,
    ''' otherwise "FAC". It then copies the sale fields into the remission form and shows it only if
    ''' the user answers Yes.
    ''' </summary>
    Private Sub Remision()
        Dim truere As New EntregaMercaderiaRemisionCOPIA2
        Dim frmMens As New frmMensaje

        Dim equipoelectronico As Int16 = sentFuncion.Validar_Tabla("ELECTRONICO", "PC", "CODSUCURSAL = " & SucCodigo & " AND [IP]", IpMaquina, EmpCodigo, "")

        If equipoelectronico = 1 Then
            truere.TextBox3.Text = "FACE"
        Else
            truere.TextBox3.Text = "FAC"
        End If

        truere.TextBox4.Text = TextBox4.Text
        truere.TextBox5.Text = TextBox5.Text
        truere.TextBox4.Tag = TextBox1.Text

        frmMens.lblMensaje.Text = "¿Desea generar Remision?"
        frmMens.ShowDialog()
        frmMens.cmdSi.Focus()

        If frmMens.DialogResult = Windows.Forms.DialogResult.Yes Then
            ' generaremision is 1 only while the remission dialog is open and is reset to 0
            ' afterwards, whatever the answer was.
            generaremision = 1
            truere.ShowDialog()

        End If
        generaremision = 0
        truere.Dispose()
        frmMens.Dispose()


    End Sub

    ''' <summary>
    ''' Applies the global discount percentage in TxtMoneda17 to every detail row. It only does so
    ''' while saving is enabled, TextBox13 is 1 and codpresuX is 0. Payment forms other than CHE,
    ''' EFE and ECHE, or a TextBox20 other than "001", force the percentage to 0.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If TxtMoneda17.Text = "" Then TxtMoneda17.TextoSQL(0)
        If Not cmdGrabar.Enabled Then Exit Sub
        If Not TextBox13.Text = 1 Then Exit Sub
        If Not codpresuX = 0 Then Exit Sub
        If TextBox28.Text <> "CHE" Then
            If TextBox28.Text <> "EFE" Then
                If TextBox28.Text <> "ECHE" Then
                    If codpresuX = 0 Then TxtMoneda17.Text = 0
                    MsgBox("No podra conceder descuento con esta forma de pago", MsgBoxStyle.Information, "Forma de Pago")
                End If
            End If
        End If
        If TextBox20.Text.Trim() <> "001" Then TxtMoneda17.Text = 0
        If Not IsNumeric(TxtMoneda17.Text) Then Exit Sub
        If detVentas.Rows.Count = 0 Then Exit Sub
        ' This check comes after the forced zeroing, so a zeroed percentage passes. Anything above
        ' 2 stops the method with focus kept on the field.
        If CDbl(TxtMoneda17.Text) > 2 Then
            Mensaje("El porcentaje de descuento no puede superar el 2%. Favor verificar")
            TxtMoneda17.Focus()
            Exit Sub
        End If
        Dim codprodu As Long
        Dim Desco As Decimal
        Dim porcen As Decimal
        Dim preuni As Decimal
        Dim cant As Decimal
        Dim totalds As Decimal
        Dim importe As Decimal
        Dim ind As Integer
        Dim pvn As Decimal
        Dim codconsigna As Long
        Dim puedeHacerDescuento As Boolean
        porcen = CDec(TxtMoneda17.Text)
        puedeHacerDescuento = True
        ' An offer product ("OFE") with a positive percentage sets the discount to 0 for every
        ' row.
        For desc = 0 To detVentas.Rows.Count - 1
            codprodu = detVentas.Rows(desc).Item("codproducto")
            codconsigna = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codprodu, EmpCodigo, "")
            If porcen > 0 And sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codconsigna, EmpCodigo) = "OFE" Then
                puedeHacerDescuento = False
                Exit For
            End If
        Next
        If Not puedeHacerDescuento Then
            Mensaje("No podra conceder descuento con productos en oferta")
            TxtMoneda17.TextoSQL(0)
            porcen = 0
        End If
        ' The same offer lookup ran in the first loop and already set porcen to 0 if an offer
        ' existed, so this loop rewrites every row. Example with 2%, price 10000, quantity 3 and
        ' canDecimales 0: Desco is 200, importe is 600, and the net price is 9800.
        For desc = 0 To detVentas.Rows.Count - 1
            codprodu = detVentas.Rows(desc).Item("codproducto")
            codconsigna = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codprodu, EmpCodigo, "")
            If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", codconsigna, EmpCodigo) = "OFE" Then
                If porcen > 0 Then
                    puedeHacerDescuento = False
                    Exit For
                End If
            End If
            cant = detVentas.Rows(desc).Item("cantidad")
            preuni = detVentas.Rows(desc).Item("precioventabruto")
            Desco = (preuni * porcen) / 100
            Desco = Math.Round(Desco, canDecimales)
            importe = ((cant * preuni) * porcen) / 100
            importe = Math.Round(importe, canDecimales)
            detVentas.Rows(desc).Item("PorDesc") = porcen
            detVentas.Rows(desc).Item("Descuento") = importe
            detVentas.Rows(desc).Item("precioventaneto") = detVentas.Rows(desc).Item("precioventabruto") - Desco
            pvn = detVentas.Rows(desc).Item("precioventaneto")
            Dim impuesto As Decimal
            Dim importeefectivo As Decimal
            ' When TextBox11 is 1, a taxed net price is treated as tax-included and divided out.
            ' With IVA 10, 9800 becomes 8909, giving iva 3 × 8909 × 10 ÷ 100 = 2672.7, while
            ' Gravada is round(3 × 9800) = 29400.
            If detVentas.Rows(desc).Item("poriva") > 0 Then
                If TextBox11.Text = 1 Then
                    pvn = Math.Round(detVentas.Rows(desc).Item("precioventaneto") / ((100 + detVentas.Rows(desc).Item("poriva")) / 100), canDecimales)
                    detVentas.Rows(desc).Item("precioventaneto") = pvn
                End If
                impuesto = detVentas.Rows(desc).Item("cantidad") * detVentas.Rows(desc).Item("precioventaneto") * detVentas.Rows(desc).Item("poriva") / 100
                importeefectivo = Math.Round((cant * (preuni - (Math.Round((preuni * porcen) / 100, canDecimales)))), canDecimales)
                If impuesto <= 0 Then
                    impuesto = impuesto
                End If
                ' TxtMoneda6 only holds the formatted amount so that Gravada can be read from its
                ' text. It is emptied again after the loop.
                TxtMoneda6.Text = importeefectivo
                TxtMoneda6.TextoSQL(importeefectivo)
                detVentas.Rows(desc).Item("iva") = impuesto
                detVentas.Rows(desc).Item("Gravada") = TxtMoneda6.Text
            Else
                detVentas.Rows(desc).Item("Exenta") = Math.Round((cant * (preuni - (Math.Round((preuni * porcen) / 100, canDecimales)))), canDecimales)
            End If
            ' The tax and totals are recomputed after each row, so the final totals reflect every
            ' rewritten row.
            Calculo_Iva()
            MakeTotales()
        Next

        TxtMoneda6.Text = ""
    End Sub

    ''' <summary>
    ''' Enter moves focus to TextBox7, and a character that converts to code 0 is marked handled so
    ''' it never reaches the control.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim KeyAscii As Int16 = CType(Asc(e.KeyChar), Int16)
        If KeyAscii = 13 Then TextBox7.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' A client must be chosen first (TextBox2.Tag) because BuscarVenta filters the sales by that
    ''' client's code.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        If TextBox2.Tag = Nothing Then
            MsgBox("Para buscar otras ventas debe indicar el cliente!!!", MsgBoxStyle.Critical, "Control de Acceso")
        Else
            Call BuscarVenta()
        End If

    End Sub
    ''' <summary>
    ''' The client filter sits inside the CLIENTES join condition, with TextBox2.Tag converted
    ''' through Val and CLng. A key of 0 from the search means nothing was picked. Otherwise that
    ''' sale's detail is loaded, and focus goes to TextBox9 when it has no rows.
    ''' </summary>
    Sub BuscarVenta()
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE and v.codcliente =  " & CLng(Val(TextBox2.Tag)) & " INNER JOIN VENDEDOR VEN ON V.CODVENDEDOR = VEN.CODVENDEDOR ", "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta", "V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(VEN.DESVENDEDOR,'')", "Vendedor")
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            codventaBase = MdBuscador.Campo_clave_tablas
            CargarDetalleAnterior(codventaBase)

            If detVentas.Rows.Count = 0 Then
                TextBox9.Focus()
            Else
            End If
            Exit Sub
        Else
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Copies every detVentas row whose SUC is "002" into a new transfer detail, taking the last
    ''' and average cost from the first row that ProductoDatos returns. The transfer is inserted
    ''' only when at least one row was copied, and a Nothing result shows a retry message.
    ''' </summary>
    Public Sub GenerarTransferencia()
        Dim rowX As DataRow
        Dim c As Integer = 0

        Call MakeTabletrans()
        importetran = 0
        For ii = 0 To detVentas.Rows.Count - 1
            If detVentas.Rows(ii).Item("SUC") = "002" Then

                dtDatos = SentTransferencias.ProductoDatos(Val(detVentas.Rows(ii).Item("CodProducto")))
                costo = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                costopp = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                aux = CDec(detVentas.Rows(ii).Item("CANTIDAD")) * costo
                ' importetran is a running sum, so each row's Total holds the accumulated amount,
                ' not its own line. For example, quantity 2 at cost 100 and then quantity 1 at
                ' cost 50 give totals of 200 and then 250.
                importetran = importetran + aux

                rowX = detTransferencias.NewRow
                c = c + 1
                rowX.Item("Lin") = c
                ' The row is added before its fields are set, and they are then written through
                ' index c - 1. This works because MakeTabletrans starts the table empty and only
                ' this loop adds rows.
                detTransferencias.Rows.Add(rowX)

                detTransferencias.Rows(c - 1).Item("CodProducto") = detVentas.Rows(ii).Item("CodProducto")
                detTransferencias.Rows(c - 1).Item("Descripcion") = detVentas.Rows(ii).Item("Descripcion")
                detTransferencias.Rows(c - 1).Item("Cantidad") = detVentas.Rows(ii).Item("Cantidad")
                detTransferencias.Rows(c - 1).Item("CostoUltimo") = costo
                detTransferencias.Rows(c - 1).Item("CostoPromedio") = costopp
                detTransferencias.Rows(c - 1).Item("Total") = importetran

            End If
        Next

        Dim Usuariox As Integer
        Usuariox = sentFuncion.Validar_Tabla("USUARIO", "VENDEDOR", "CODVENDEDOR", TextBox7.Tag, EmpCodigo, "")
        If detTransferencias.Rows.Count > 0 Then
            ' costo and costopp passed here are the values from the last copied row, while
            ' importetran is the sum over all copied rows.
            CODTRANS = sentTransferencias.InsertarAut(18, txtNumSucursal.Tag, 13, nrotran, TextBox5.Text, TextBox6.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, EmpCodigo, Usuariox, detVentas, detTransferencias, IpMaquina, importetran, costo, costopp, obs)
            If CODTRANS = Nothing Then
                Mensaje("La transferencia no se pudo realizar, vuelva a intentarlo")
            Else
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Creates a new detTransferencias on every call, discarding any earlier one. Quantity, cost
    ''' and total columns are typed String, so the Decimal values assigned to them are stored as
    ''' text, and GenerarTransferencia never fills Codigo.
    ''' </summary>
    Private Sub MakeTabletrans()
        Dim Lin As DataColumn
        Dim Codigo As DataColumn
        Dim Descripcion As DataColumn
        Dim CodProducto As DataColumn
        Dim Cantidad As DataColumn
        Dim CostoUltimo As DataColumn
        Dim CostoPromedio As DataColumn
        Dim Total As DataColumn

        detTransferencias = New DataTable("detTransferencias")

        Lin = New DataColumn("Lin", GetType(Long))
        Codigo = New DataColumn("Codigo", GetType(String))
        CodProducto = New DataColumn("CodProducto", GetType(Long))
        Descripcion = New DataColumn("Descripcion", GetType(String))
        Cantidad = New DataColumn("Cantidad", GetType(String))
        CostoUltimo = New DataColumn("CostoUltimo", GetType(String))
        CostoPromedio = New DataColumn("CostoPromedio", GetType(String))
        Total = New DataColumn("Total", GetType(String))

        detTransferencias.Columns.Add(Lin)
        detTransferencias.Columns.Add(Descripcion)
        detTransferencias.Columns.Add(CodProducto)
        detTransferencias.Columns.Add(Codigo)
        detTransferencias.Columns.Add(Cantidad)
        detTransferencias.Columns.Add(CostoUltimo)
        detTransferencias.Columns.Add(CostoPromedio)
        detTransferencias.Columns.Add(Total)
    End Sub
End Class
End Namespace

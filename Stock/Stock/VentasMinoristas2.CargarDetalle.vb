' Maintains the detail lines of a retail sale: entering a discount percentage, choosing a quote or
' a container, and loading stored lines into the shared detVentas table shown in dgDetalle.
' CargarDetalle reads either a saved sale's lines or a quote's lines. Each row is copied into the
' entry controls and priced, then handed to MakeDataSet, and the controls are cleared before the
' next row. TxtMoneda17_Validated recalculates the discount, net price and IVA of every line
' already in detVentas and then calls MakeTotales. MakeTable must run before these handlers,
' because they all read and write detVentas.
Imports BD.BaseDeDatos
Imports SentVentas.Ventas


Namespace Stock
Partial Public Class VentasMinoristas2
    Inherits System.Windows.Forms.Form

#Region "private"
#End Region
#Region "Detalle"

    Private Sub TxtMoneda17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        ' An empty box is reset to zero first, so the CDec calls below never see an empty string.
        If TxtMoneda17.Text = "" Then
            TxtMoneda17.TextoSQL(0)
        End If
        ' Discount rules are applied only while cmdGrabar is enabled; otherwise the typed value is
        ' accepted as is.
        If cmdGrabar.Enabled Then
            ' A percentage above PORCIENTODESCUENTO is reset to that ceiling, and focus returns to
            ' the box without recalculating the lines.
            If CDec(TxtMoneda17.Text) > PORCIENTODESCUENTO Then
                MsgBox("El Porcentaje de Descuento no puede ser mayor a " & PORCIENTODESCUENTO.ToString & vbCrLf & _
                       "Consulte con el Administrador", MsgBoxStyle.Information, "Venta")
                TxtMoneda17.TextoSQL(PORCIENTODESCUENTO)
                TxtMoneda17.Focus()
                Exit Sub
            End If
            ' Lines are re-priced only when CALCDESC is 1, and there is nothing to do when
            ' detVentas has no rows.
            If CALCDESC = 1 Then
                If Not IsNumeric(TxtMoneda17.Text) Then
                    Exit Sub
                End If
                If detVentas.Rows.Count = 0 Then Exit Sub
                Dim Desc, DescUnitario, canventa, PrecioVentaBruto, PrecioVentaNeto, Iva As Decimal
                Dim i As Integer
                For i = 0 To detVentas.Rows.Count - 1
                    canventa = CDec(detVentas.Rows(i)("cantidad"))
                    PrecioVentaBruto = CDec(detVentas.Rows(i)("precioventabruto"))
                    ' Example with canDecimales 2, bruto 121, cantidad 2 and 10 percent:
                    ' DescUnitario is 12.10 and Desc is 24.20.
                    DescUnitario = (PrecioVentaBruto * CDec(TxtMoneda17.Text)) / 100
                    DescUnitario = Math.Round(DescUnitario, canDecimales)
                    Desc = (canventa * PrecioVentaBruto * CDec(TxtMoneda17.Text)) / 100
                    Desc = Math.Round(Desc, canDecimales)
                    detVentas.Rows(i)("PorDesc") = TxtMoneda17.Text
                    detVentas.Rows(i)("Descuento") = Desc
                    detVentas.Rows(i)("precioventaneto") = PrecioVentaBruto - DescUnitario
                    ' The net price is rebuilt from the gross price and overwrites the value
                    ' written above. Continuing the example, 121 - 12.10 gives 108.90, and with
                    ' PorIva 21 it becomes 108.90 / 1.21 = 90.00, so Iva = 2 * 90 * 21 / 100 =
                    ' 37.80.
                    PrecioVentaNeto = CDec(detVentas.Rows(i)("PrecioVentaBruto")) - Math.Round((CDec(detVentas.Rows(i)("PrecioVentaBruto")) * CDec(TxtMoneda17.Text)) / 100, canDecimales)
                    ' When PorIva is zero the net price stays IVA-inclusive and the row's iva
                    ' column is left unchanged.
                    If CDec(detVentas.Rows(i)("PorIva")) > 0 Then
                        PrecioVentaNeto = Math.Round(PrecioVentaNeto / (1 + (CDec(detVentas.Rows(i)("PorIva")) / 100)), canDecimales)
                        Iva = (canventa * PrecioVentaNeto * CDec(detVentas.Rows(i)("poriva"))) / 100
                        detVentas.Rows(i)("iva") = Iva
                    End If
                    detVentas.Rows(i)("PrecioVentaNeto") = PrecioVentaNeto
                Next
                ' CALCULO EL TOTAL DE LA FACTURA
                MakeTotales()
            End If
        End If
    End Sub
#End Region

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Dim Lb As New Label
        ' Lb is a throwaway label because this check has no description to show; only the message
        ' returned by the validation is displayed.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox8, Lb, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim Lb As New Label
        ' The quote is looked up only among quotes for the client in TextBox2.Tag and the voucher
        ' type in TextBox8.Tag, with ESTADO 0, for the current company.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox5, Lb, "CODPRESUPUESTO", _
                                                            "PRESUPUESTOVENTAS WHERE CODCLIENTE = " & CStr(Val(TextBox2.Tag)) & " AND CODCOMPROBANTE = " & CStr(Val(TextBox8.Tag)) & _
                                                            " AND ESTADO = 0 AND NUMPRESUPUESTO = " & CStr(Val(TextBox5.Text)) & " AND CODEMPRESA = " & CStr(EmpCodigo) & " --", _
                                                              "FECHAPRESUPUESTO", "NUMORDENCOMPRA", EmpCodigo), WinPopup1)
        'si el presupuesto ya fue agregado a una venta
        If TextBox5.Tag > 0 Then
            ' A quote already linked in VENTASPRESUPUESTO cannot be reused, so its tag and text
            ' are cleared and the user must pick another.
            If funcion.Validar_Tabla_Sin_Empresa("CODPRESUPUESTO", "VENTASPRESUPUESTO", "CODPRESUPUESTO", TextBox5.Tag) > 0 Then
                Mensaje("Este presupuesto pertenece a otra Venta", WinPopup1)
                TextBox5.Tag = 0
                TextBox5.Text = ""
                TextBox5.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarEnvase, TextBox19, Label39, "CODENVASE", "ENVASE", "DESENVASE", "NUMENVASE", EmpCodigo), WinPopup1)
        If TextBox19.Text.Equals("") = False Then
            ' Loads the unit weight of the chosen container into TxtMoneda26, which
            ' TxtMoneda28_Validated multiplies by the quantity.
            Dim _Peso As Decimal = funcion.Descripcion_Tabla("''), (PESO", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
            TxtMoneda26.TextoSQL(CStr(_Peso))
            ' With a quantity already typed, the total weight is recomputed at once; otherwise the
            ' quantity defaults to 1 and the total weight to 0.
            If TxtMoneda28.Text.Equals("") = False Then : TxtMoneda28_Validated(sender, e)
            Else
                TxtMoneda28.TextoSQL(CStr(1))
                TxtMoneda30.TextoSQL(CStr(0))
            End If
            Dim ControlarPeso As Byte = funcion.Validar_Tabla("CONTROLARPESO", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
            Dim ControlarStock As Byte = funcion.Validar_Tabla("CONTROLARSTOCK", "ENVASE", "CODENVASE", CStr(TextBox19.Tag), EmpCodigo)
            ' The quantity box is locked only when the container controls neither weight nor
            ' stock; if either flag is set, it stays editable.
            If ControlarPeso = 0 And ControlarStock = 0 Then
                TxtMoneda28.ReadOnly = True
            Else 'SINO DEJO INGRESAR
                TxtMoneda28.ReadOnly = False
            End If
        End If
    End Sub

    Private Sub TxtMoneda28_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda28.Validated
        ' Either box being non-numeric leaves the total weight untouched.
        If Not IsNumeric(TxtMoneda26.Text) Then
            Exit Sub
        End If
        If Not IsNumeric(TxtMoneda28.Text) Then
            Exit Sub
        End If
        Dim _Peso As Decimal = CDec(TxtMoneda26.Text)
        Dim Cantidad As Decimal = CDec(TxtMoneda28.Text)
        Dim PesoTotal As Decimal
        ' Example: weight 2.5 and quantity 3 give 7.5, rounded to CANDECIMALESCANTIDAD places.
        PesoTotal = Math.Round(_Peso * Cantidad, CInt(CANDECIMALESCANTIDAD))
        TxtMoneda30.TextoSQL(CStr(PesoTotal))
    End Sub

#Region "Presupuesto"

    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        ' The grids are refreshed only when the panel becomes visible, not when it is hidden.
        If Panel1.Visible = True Then
            MostrarDataGrid()
        End If
    End Sub

    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        If Panel4.Visible = True Then
            MostrarDataGridPresupuesto()
        End If
    End Sub

    ''' <summary>
    ''' tipo 0 reloads the lines of the sale numbered in TextBox1, clearing detVentas first. Any
    ''' other value appends the lines of the quote in TextBox5.Tag to the lines already present.
    ''' </summary>
    Sub CargarDetalle(Optional ByVal tipo As Integer = 0)
        Dim t As DataTable
        If tipo = 0 Then
            limpiarDetalle()
            t = sentVentas.DsRecorrerDetalle(Val(TextBox1.Text), 0)
            detVentas.Rows.Clear()
        Else
            t = sentVentas.DsRecorrerDetalle(Val(TextBox5.Tag), 1)
        End If


        Try
            Dim i, z As Integer
            Dim Cantidad, PrecioVentaBruto As Decimal
            ' Each row is staged in the entry controls exactly as if typed by the user, so
            ' MakeDataSet can add it. limpiarDetalle then empties the controls for the next row.
            For i = 0 To t.Rows.Count - 1
                TextBox9.Tag = t.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = t.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = t.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = t.Rows(i).Item("CODMONEDA")
                ClienteExento = t.Rows(i).Item("CLIENTEEXENTO")
                ' Decimals and exchange rate are set per product before any amount is written,
                ' because the amounts below are rounded with canDecimales.
                DecimalProducto()
                CotizacionMonedaProducto()
                TxtMoneda19.TextoSQL(CStr(CDec(t.Rows(i).Item("IVA"))))
                TxtMoneda20.TextoSQL(CStr(CDec(t.Rows(i).Item("COHEFICIENTE"))))
                Cantidad = CDec(t.Rows(i).Item("CANTIDADBRUTA"))
                TxtMoneda33.TextoSQL(CStr(Cantidad))
                Cantidad = CDec(t.Rows(i).Item("CANTIDADMINIMA"))
                TxtMoneda35.TextoSQL(CStr(Cantidad))
                Cantidad = CDec(t.Rows(i).Item("CANTIDADENVASE"))
                TxtMoneda35.Tag = Cantidad
                Cantidad = CDec(t.Rows(i).Item("CANTIDAD"))
                TxtMoneda3.TextoSQL(CStr(Cantidad))
                PrecioVentaBruto = CDec(t.Rows(i).Item("PRECIOVENTABRUTO"))
                TxtMoneda4.TextoSQL(CStr(PrecioVentaBruto))
                TxtMoneda18.TextoSQL(CStr(CDec(t.Rows(i).Item("COSTOULTIMO"))))
                TxtMoneda21.TextoSQL(CStr(CDec(t.Rows(i).Item("DESC"))))
                precioventalista = CDec(t.Rows(i).Item("PRECIOVENTALISTA"))
                TxtMoneda31.TextoSQL(CStr(CDec(t.Rows(i).Item("COSTOPROMEDIO"))))
                ' When a quote line has the same barcode as an existing sale line, the quantities
                ' are summed and EstadoDetalle 2 with the 1-based Linea marks that line to be
                ' updated instead of added. Example: 3 already in the sale plus 2 in the quote
                ' gives 5.
                If tipo = 1 Then
                    'Buscamos si el presupuesto ya agrego el producto
                    For z = 0 To detVentas.Rows.Count - 1
                        'Si el producto existe en el detalle de ventas
                        If detVentas.Rows(z).Item("CODIGOBARRA") = t.Rows(i).Item("CODIGOBARRA") Then
                            'Sumamos los producto o servicio para obtener la cantidad solicitada en el presupuesto
                            Dim CantidadDetalleVentas, CantidadPresupuesto As Decimal
                            CantidadDetalleVentas = CDec(detVentas.Rows(z).Item("CANTIDAD"))
                            CantidadPresupuesto = CDec(t.Rows(i).Item("CANTIDAD"))
                            TxtMoneda3.TextoSQL(CStr(CantidadDetalleVentas + CantidadPresupuesto))
                            ' The summed quantity is also what the line amount below is computed
                            ' from.
                            Cantidad = CDec(TxtMoneda3.Text)
                            EstadoDetalle = 2
                            Linea = z + 1
                        End If
                    Next
                    ' A quote priced in a different currency is converted through both exchange
                    ' rates. Example: 10 at a rate of 100, with the sale rate in TxtMoneda1 at 50,
                    ' gives 20.
                    If Not t.Rows(i).Item("MONEDAPRESUPUESTO") = TextBox6.Tag Then
                        Dim Cotizacion, PrecioVentaMoneda As Decimal
                        Cotizacion = CDec(TxtMoneda1.Text)
                        PrecioVentaMoneda = (CDec(t.Rows(i).Item("PRECIOVENTABRUTO")) * CDec(t.Rows(i).Item("COTIZACION"))) / Cotizacion
                        TxtMoneda4.TextoSQL(CStr(PrecioVentaMoneda))
                        PrecioVentaBruto = CDec(TxtMoneda4.Text)
                    End If
                End If
                ' For a client that is not exempt, a product with zero IVA puts its amount in
                ' TxtMoneda5 and a taxed product puts it in TxtMoneda6. An exempt client always
                ' uses TxtMoneda5.
                If Not ClienteExento = 1 Then
                    If t.Rows(i).Item("IVA") = 0 Then
                        TxtMoneda5.TextoSQL(CStr(Math.Round(PrecioVentaBruto * Cantidad, canDecimales)))
                        TxtMoneda6.Text = CStr(0)
                    Else
                        TxtMoneda5.Text = CStr(0)
                        TxtMoneda6.TextoSQL(CStr(Math.Round(PrecioVentaBruto * Cantidad, canDecimales)))
                    End If
                Else
                    TxtMoneda5.TextoSQL(CStr(Math.Round(PrecioVentaBruto * Cantidad, canDecimales)))
                    TxtMoneda6.Text = CStr(0)
                End If
                ' Only after every control is filled can the row be added, and the controls are
                ' cleared afterwards so values do not leak into the next row.
                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            ' The Finally block runs even if a row fails. It empties the source table and rebuilds
            ' the grid style, then either binds detVentas and selects its last line at column 0 or
            ' clears the grid when there are no lines.
            CType(t, DataTable).Rows.Clear()
            MakeDataStyle()
            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    'FILA
                    Dim i As Integer = detVentas.Rows.Count - 1
                    'COLUMNA
                    Const j As Integer = 0
                    Dim dataGridCell As New DataGridCell(i, j)
                    dgDetalle.CurrentCell = dataGridCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As System.Exception
                MsgBox(ex.ToString)
            End Try
        End Try
        ' Focus always ends on cmdNuevo, whichever branch ran.
        cmdNuevo.Focus()
    End Sub

#End Region

    ''' <summary>
    ''' Replaces detVentas with a new empty table, dropping any lines it held. Only Lin is numeric;
    ''' every other column is a String, so quantities and amounts are stored as text and read back
    ''' through CDec by the handlers above.
    ''' </summary>
    Private Sub MakeTable()
        detVentas = New DataTable("detVentas")
        Dim col0 As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim col1 As DataColumn = New DataColumn("CodProducto", GetType(String))
        Dim col2 As DataColumn = New DataColumn("CodigoBarra", GetType(String))
        Dim col3 As DataColumn = New DataColumn("Descripcion", GetType(String))
        Dim col4 As DataColumn = New DataColumn("CodMonedaProducto", GetType(String))
        Dim col5 As DataColumn = New DataColumn("CantidadBruta", GetType(String))
        Dim col6 As DataColumn = New DataColumn("CantidadMinima", GetType(String))
        Dim col7 As DataColumn = New DataColumn("CantidadEnvase", GetType(String))
        Dim col8 As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim col9 As DataColumn = New DataColumn("Precioventabruto", GetType(String))
        Dim col10 As DataColumn = New DataColumn("Precioventaneto", GetType(String))
        Dim col11 As DataColumn = New DataColumn("Precioventalista", GetType(String))
        Dim col12 As DataColumn = New DataColumn("Costopromedio", GetType(String))
        Dim col13 As DataColumn = New DataColumn("UltimoCosto", GetType(String))
        Dim col14 As DataColumn = New DataColumn("PorIva", GetType(String))
        Dim col15 As DataColumn = New DataColumn("PorDesc", GetType(String))
        Dim col16 As DataColumn = New DataColumn("Porcencomi", GetType(String))
        Dim col17 As DataColumn = New DataColumn("Descuento", GetType(String))
        Dim col18 As DataColumn = New DataColumn("Exenta", GetType(String))
        Dim col19 As DataColumn = New DataColumn("Gravada", GetType(String))
        Dim col20 As DataColumn = New DataColumn("Iva", GetType(String))
        detVentas.Columns.Add(col0)
        detVentas.Columns.Add(col1)
        detVentas.Columns.Add(col2)
        detVentas.Columns.Add(col3)
        detVentas.Columns.Add(col4)
        detVentas.Columns.Add(col5)
        detVentas.Columns.Add(col6)
        detVentas.Columns.Add(col7)
        detVentas.Columns.Add(col8)
        detVentas.Columns.Add(col9)
        detVentas.Columns.Add(col10)
        detVentas.Columns.Add(col11)
        detVentas.Columns.Add(col12)
        detVentas.Columns.Add(col13)
        detVentas.Columns.Add(col14)
        detVentas.Columns.Add(col15)
        detVentas.Columns.Add(col16)
        detVentas.Columns.Add(col17)
        detVentas.Columns.Add(col18)
        detVentas.Columns.Add(col19)
        detVentas.Columns.Add(col20)
    End Sub
End Class
End Namespace

' Applies a sales-detail discount, reloads an earlier sale's lines and builds branch transfers,
' all working on the form's shared detVentas table through form-level fields such as porcen,
' codventaBase, _asd, importetran and detTransferencias. The discount handler rewrites each line's
' net, tax, taxed and exempt amounts and refreshes totals after every line. BuscarVenta must first
' set codventaBase from the search dialog; CargarDetalleAnterior then rebuilds detVentas one line
' at a time by filling the entry controls, checking branch stock and adding the line.
' GenerarTransferencia needs MakeTabletrans to build a fresh detTransferencias before it copies
' the lines marked for branch "002" and saves them. The radio-button handlers set the branch code
' in TextBox27 and block a repeated product for that branch.
Imports System.Math
Imports Stock.SentClientesCtaBancaria
Imports Stock.sentFuncion
Imports Norrevio.FacturaElectronica.Transfer
Imports Stock.SentTransferencias
Imports System.Security.Cryptography
Imports Stock.FacturaElectronica
Imports MetroFramework

Namespace Stock
Partial Public Class VentasLX
    Inherits System.Windows.Forms.Form

#Region "Prorrateo de Precios"
    ''' <summary>
    ''' An empty discount box is reset to zero first. The handler then does nothing while saving is
    ''' disabled, when TextBox13 holds 1, or when codpresuX is non-zero.
    ''' </summary>
    Private Sub TxtMoneda17_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda17.Validated
        If TxtMoneda17.Text = "" Then
            TxtMoneda17.TextoSQL(0)
        End If
        If cmdGrabar.Enabled = False Then Exit Sub
        If TextBox13.Text = 1 Then Exit Sub
        If codpresuX <> 0 Then Exit Sub
        '_________________________________________________________________
        '   ESTO ES PARA HACER DE PRODUCTOS OFERTA CON DESCUENTO
        '-----------------------------------------------------------------
        'SE REALIZARA CONTROL PARA VER SI PUEDE REALIZARSE EL DESCUENTO
        'SEGUN LA FORMA DE PAGO EN LA QUE SE VA A EFECTUAR LA VENTA
        '---------------------------------------------------------------------------
        '          D E S C U E N T O   O F E R T A S    V E R S I O N  2 0 0 7
        '---------------------------------------------------------------------------

        If TextBox28.Text <> "CHE" Then
            ' Only payment codes CHE, EFE and ECHE allow a discount. Any other code forces the
            ' percentage to 0 and shows a notice, but execution continues, so every line is
            ' recomputed with a zero discount.
            If TextBox28.Text <> "EFE" Then
                If TextBox28.Text <> "ECHE" Then
                    If codpresuX = 0 Then
                        TxtMoneda17.Text = 0
                    End If

                    MsgBox("No podra conceder descuento con esta forma de pago", MsgBoxStyle.Information, "Forma de Pago")
                End If
            End If
        End If

        ' The discount is also cleared unless TextBox20, trimmed, is "001", even when the payment
        ' code allowed it.
        If TextBox20.Text.Trim <> "001" Then
            TxtMoneda17.Text = 0
        End If

        If Not IsNumeric(TxtMoneda17.Text) Then Exit Sub
        If detVentas.Rows.Count = 0 Then Exit Sub
        ' The text is known to be numeric here. Values above 2 are rejected and focus returns to
        ' the box, so no line is changed.
        If TxtMoneda17.Text > 2 Then
            Mensaje("El porcentaje de descuento no puede superar el 2%. Favor verificar")
            TxtMoneda17.Focus()
            Exit Sub
        End If
        ' porcen is a form field, not a local, so the last percentage applied stays set after this
        ' handler ends.
        porcen = CDec(TxtMoneda17.Text)
        '----------------------------------------------------------------------------------------------------------------
        Dim codprod As Long
        Dim ValEst As Long
        Dim cantprod As Decimal
        Dim Preciob As Decimal
        Dim desc2 As Decimal
        Dim desc32 As Decimal
        Dim DecimalLocal As Decimal

        ' The loop stops at the first product whose status code is "OFE" while porcen is above
        ' zero. Lines before it keep their new discount, and that line and the ones after it are
        ' left unchanged.
        Dim verificar As Boolean
        verificar = True
        For i As Integer = 0 To detVentas.Rows.Count - 1
            codprod = CLng(detVentas.Rows(i).Item("codproducto"))
            ' Two lookups: the product's status key from PRODUCTOS, then that key's short code
            ' from ESTADOPRODUCTO.
            ValEst = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO",
                                               CStr(codprod), Principal.EmpCodigo)
            If sentFuncion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO",
                                              ValEst, Principal.EmpCodigo) = "OFE" Then
                If porcen > 0 Then
                    verificar = False
                    Exit For
                End If
            End If
            '----------------------------------------------------------------------------------------------
            cantprod = detVentas.Rows(i).Item("cantidad")
            Preciob = detVentas.Rows(i).Item("precioventabruto")
            ' The unit discount and the line discount are each rounded to canDecimales. Example:
            ' price 10000, quantity 3, porcen 2 gives desc2 = 200, desc32 = 600 and a net price of
            ' 9800. Because they are rounded separately, desc32 can differ slightly from quantity
            ' times desc2.
            desc2 = ((Preciob * porcen) / 100)
            desc2 = Round(desc2, canDecimales)

            desc32 = ((cantprod * Preciob * porcen) / 100)
            desc32 = Round(desc32, canDecimales)
            detVentas.Rows(i).Item("PorDesc") = porcen
            detVentas.Rows(i).Item("Descuento") = desc32
            detVentas.Rows(i).Item("precioventaneto") = detVentas.Rows(i).Item("precioventabruto") - desc2
            Dim centiemvu As Decimal
            Dim centiemco As Decimal
            Dim nuevacantprod As Decimal
            centiemvu = detVentas.Rows(i).Item("precioventaneto")
            ' On taxed lines with TextBox11 = 1, the net price is turned into a pre-tax price.
            ' Example: 9800 with poriva 10 becomes 9800 / 1.1 = 8909.09 after rounding. The tax is
            ' then quantity × pre-tax price × poriva / 100, left unrounded: 3 × 8909.09 × 10 / 100
            ' = 2672.727.
            If detVentas.Rows(i).Item("poriva") > 0 Then
                If TextBox11.Text = 1 Then
                    DecimalLocal = Round(detVentas.Rows(i).Item("precioventaneto") / ((100 + detVentas.Rows(i).Item("poriva")) / 100), canDecimales)
                    detVentas.Rows(i).Item("precioventaneto") = DecimalLocal
                End If
                nuevacantprod = CDec(((cantprod * detVentas.Rows(i).Item("precioventaneto")) *
                                 detVentas.Rows(i).Item("poriva")) / 100)
                ' The taxed amount uses the discounted gross price, not the pre-tax one. In the
                ' example above it is 3 × 9800 = 29400.
                centiemco = Round(((cantprod * (Preciob - desc2))), canDecimales)
                If nuevacantprod <= 0 Then nuevacantprod = nuevacantprod

                ' TxtMoneda6 serves as a scratch formatter. Gravada receives the control's text
                ' after TextoSQL, so the stored value follows that control's formatting.
                TxtMoneda6.Text = centiemco
                TxtMoneda6.TextoSQL(centiemco)

                detVentas.Rows(i).Item("iva") = nuevacantprod
                detVentas.Rows(i).Item("Gravada") = TxtMoneda6.Text
            Else
                ' Exempt lines only get Exenta recomputed, with the same quantity × discounted
                ' price formula. Their iva and Gravada are not touched.
                detVentas.Rows(i).Item("Exenta") = Round((cantprod * (Preciob - desc2)), canDecimales)
            End If
            ' Totals are recalculated after every line, so when the loop ends early the totals
            ' reflect the lines already rewritten.
            MakeTotales()
        Next

        ' The scratch control is cleared so the per-line value is not left on screen.
        TxtMoneda6.Text = ""
    End Sub

#End Region

    ''' <summary>
    ''' Enter moves to TextBox7, and a NUL character is swallowed.
    ''' </summary>
    Private Sub TxtMoneda17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox7.Focus()
            Case 0
                e.Handled = True
        End Select

    End Sub

    ''' <summary>
    ''' A customer key must be in TextBox2.Tag, because the search filters sales by that customer.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        If TextBox2.Tag = Nothing Then
            MsgBox("Para buscar otras ventas debe indicar el cliente!!!", MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        Else
            BuscarVenta()
        End If
    End Sub
    ''' <summary>
    ''' The customer key is converted with Val and then CLng, so a non-numeric tag becomes 0. The
    ''' dialog lists date, sale number, voucher type, customer, RUC and vendor, and reports the
    ''' chosen CODVENTA through Campo_clave_tablas.
    ''' </summary>
    Public Sub BuscarVenta()
        MdBuscador.Buscar_Tabla_Ultimo("VENTAS V INNER JOIN TIPOCOMPROBANTE TC ON V.CODCOMPROBANTE = TC.CODCOMPROBANTE " &
                                       "INNER JOIN CLIENTES C ON V.CODCLIENTE = C.CODCLIENTE and v.codcliente =  " & CLng(Val(CStr(Me.TextBox2.Tag))) & " " &
                                       "INNER JOIN VENDEDOR VEN ON V.CODVENDEDOR = VEN.CODVENDEDOR ",
                                        "CONVERT(VARCHAR(10), V.FECHAVENTA, 103)", "V.CODVENTA", "V.NUMVENTA", "Buscar Venta",
                                         "V.CODEMPRESA = ", "", "", "TC.NUMTIPOCOMPRO", "Tipo Comprobante", "RTRIM(C.APELLIDO)", "Cliente", "ISNULL(C.RUC,'')", "RUC", "ISNULL(VEN.DESVENDEDOR,'')", "Vendedor")
        ' A key of 0 means the dialog was closed without choosing a sale.
        If MdBuscador.Campo_clave_tablas = 0 Then

            Exit Sub
        Else

            ' The chosen key is kept in the form field before loading. If none of its lines
            ' survive the stock checks, focus goes back to barcode entry.
            codventaBase = MdBuscador.Campo_clave_tablas
            CargarDetalleAnterior(codventaBase)
            If detVentas.Rows.Count = 0 Then
                TextBox9.Focus()
                Exit Sub
            End If
        End If

    End Sub

#Region "MODIFICACION PARA generar transferencia de sucursales"

    ''' <summary>
    ''' Only lines whose SUC is "002" become transfer lines. Both costs come from ProductoDatos and
    ''' are converted to whole numbers with Convert.ToInt32, which rounds. The line amount is
    ''' quantity × last cost, also rounded.
    ''' </summary>
    Public Sub GenerarTransferencia()
        MakeTabletrans()
        importetran = 0
        Dim addtran As DataRow
        Dim row As Integer = 0

        For ii = 0 To detVentas.Rows.Count() - 1

            If detVentas.Rows(ii).Item("SUC") = "002" Then

                dtDatos = Me.SentTransferencias.ProductoDatos(Val(detVentas.Rows(ii).Item("CodProducto")))

                costo = Convert.ToInt32(CDec(dtDatos.Rows(0)("ULTIMOCOSTO")))
                costopp = Convert.ToInt32(CDec(dtDatos.Rows(0)("COSTOPP")))
                aux = Convert.ToInt32(CDec(detVentas.Rows(ii).Item("CANTIDAD")) * costo)

                ' importetran is a running sum, so each line's Total holds the accumulated amount
                ' so far. Example: 2 × 500 and then 1 × 300 give Totals of 1000 and 1300.
                importetran = importetran + aux

                addtran = Me.detTransferencias.NewRow

                row = row + 1
                addtran("Lin") = row
                detTransferencias.Rows.Add(addtran)
                ' detTransferencias is rebuilt empty on every call and rows are only appended, so
                ' row − 1 is always the index of the row just added.
                detTransferencias.Rows(row - 1).Item("CodProducto") = detVentas.Rows(ii).Item("CodProducto")
                detTransferencias.Rows(row - 1).Item("Descripcion") = detVentas.Rows(ii).Item("Descripcion")
                detTransferencias.Rows(row - 1).Item("Cantidad") = detVentas.Rows(ii).Item("Cantidad")
                detTransferencias.Rows(row - 1).Item("CostoUltimo") = costo
                detTransferencias.Rows(row - 1).Item("CostoPromedio") = costopp
                detTransferencias.Rows(row - 1).Item("Total") = importetran
            End If
        Next


        ' The vendor chosen in TextBox7.Tag is mapped to its USUARIO value for the transfer
        ' record.
        Dim codven As Integer = sentFuncion.Validar_Tabla("USUARIO", "VENDEDOR", "CODVENDEDOR",
                                                             TextBox7.Tag, Principal.EmpCodigo)

        If detTransferencias.Rows.Count > 0 Then

            ' Nothing is saved when no line belongs to "002". The literal codes are passed as they
            ' stand. costo and costopp hold the values of the last matched line, and both detail
            ' tables go to InsertarAut together.
            CODTRANS = Me.SentTransferencias.InsertarAut(18, txtNumSucursal.Tag, 13, nrotran, TextBox5.Text, TextBox6.Tag,
                         TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, Principal.EmpCodigo, codven,
                         detVentas, detTransferencias, Principal.IpMaquina, importetran, costo, costopp, obs)

            ' A returned key of 0 is treated as failure. A non-zero key produces no further action
            ' here.
            If CODTRANS = 0 Then
                Mensaje("La transferencia no se pudo realizar, vuelva a intentarlo")
            Else

            End If
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Each call replaces the table, so lines from an earlier transfer never carry over. Cantidad,
    ''' costs and Total are String columns, so numbers assigned to them are stored as text.
    ''' </summary>
    Private Sub MakeTabletrans()
        Me.detTransferencias = New DataTable("detTransferencias")

        ' Create new DataColumn objects and add to DataTable.    
        Dim ColNumFactura As New DataColumn("Lin", GetType(Long))
        Dim ColCodigo As New DataColumn("Codigo", GetType(String))
        Dim ColCodProducto As New DataColumn("CodProducto", GetType(Long))
        Dim ColDescProd As New DataColumn("Descripcion", GetType(String))
        Dim ColCantidad As New DataColumn("Cantidad", GetType(String))
        Dim ColCostoUltimo As New DataColumn("CostoUltimo", GetType(String))
        Dim CosostoPromedio As New DataColumn("CostoPromedio", GetType(String))
        Dim Coltotaltran As New DataColumn("Total", GetType(String))

        Me.detTransferencias.Columns.Add(ColNumFactura)
        Me.detTransferencias.Columns.Add(ColDescProd)
        Me.detTransferencias.Columns.Add(ColCodProducto)
        Me.detTransferencias.Columns.Add(ColCodigo)
        Me.detTransferencias.Columns.Add(ColCantidad)
        Me.detTransferencias.Columns.Add(ColCostoUltimo)
        Me.detTransferencias.Columns.Add(CosostoPromedio)
        Me.detTransferencias.Columns.Add(Coltotaltran)

    End Sub

#End Region

    ''' <summary>
    ''' Each stored line of sale codventaBase is pushed through the normal entry controls and added
    ''' with MakeDataSet, so loaded lines get the same calculations as typed ones. The form's entry
    ''' fields and dataset are reset before reading.
    ''' </summary>
    Public Sub CargarDetalleAnterior(ByVal codventaBase As Long)
        limpiarDetalle()
        myDataSet = New DataSet

        dr = sentVentas.drDetalle(codventaBase)
        Dim Can As Decimal
        Dim Disponibles As Decimal
        Dim d2 As Decimal
        Dim d3 As Decimal
        Dim validacion As Long

        MakeTable()
        With detVentas
            Try
                While dr.Read
                    TextBox9.Text = dr("CODIGOBARRA")
                    TextBox10.Text = dr("DESPRODUCTO")
                    Dim codprod As String = dr("CODPRODUCTO")
                    TxtMoneda3.TextoSQL(dr("CANTIDADVENTA"))
                    Can = TxtMoneda3.Text
                    dr2 = sentVentas.Producto_Sucursal(codprod, txtNumSucursal.Tag)
                    Dim Dispon As Decimal
                    Disponibles = Can
                    ' The stock check applies only when the product's ACTUALIZARSTOCK is 1 and
                    ' StockNegativo is 0. A missing stock row, zero stock or too little stock sets
                    ' men, calls agregarNuevoDetalle and sets _asd = 1, which skips the line.
                    ' Example: requested 5 with 3 available is skipped.
                    validacion = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA", _
                                                TextBox9.Text, Principal.EmpCodigo)
                    If dr2.HasRows Then
                        ' If the branch returns several stock rows, the last row read decides
                        ' _asd.
                        While dr2.Read
                            Dispon = dr2("cantidad")
                            If Dispon = 0 And StockNegativo = 0 Then
                                If validacion = 1 Then
                                    men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                    agregarNuevoDetalle()
                                    _asd = 1
                                Else
                                    _asd = 0
                                End If

                            Else
                                If validacion = 1 Then
                                    If Disponibles > Dispon And StockNegativo = 0 Then
                                        men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                        agregarNuevoDetalle()
                                        _asd = 1
                                    Else
                                        _asd = 0
                                    End If
                                Else
                                    _asd = 0
                                End If
                            End If
                        End While
                    Else
                        If StockNegativo = 0 Then
                            If validacion = 1 Then
                                men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                                agregarNuevoDetalle()
                                _asd = 1
                            Else
                                _asd = 0
                            End If
                        End If
                    End If
                    ' The branch reader is closed before the next sale line is read, so only the
                    ' outer reader stays open.
                    dr2.Close()
                    validacion = sentFuncion.Validar_Tabla("ACTUALIZARSTOCK", "PRODUCTOS", "CODIGOBARRA",
                                                               TextBox9.Text, Principal.EmpCodigo)
                    TxtMoneda4.TextoSQL(dr("PRECIOVENTABRUTO"))

                    d2 = TxtMoneda4.Text
                    ' Taxed lines put price × quantity in TxtMoneda6 and zero in TxtMoneda5, and
                    ' exempt lines do the reverse. Example: 1000 × 5 = 5000.
                    If dr("iva") > 0 Then
                        d3 = dr("iva")
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL((d2 * Can))
                    Else
                        TxtMoneda5.TextoSQL(d2 * Can)
                        TxtMoneda6.Text = 0
                    End If
                    TextBox10.Tag = dr("codmoneda")
                    TxtMoneda18.TextoSQL(dr("costoultimo"))
                    TxtMoneda28.TextoSQL(dr("costopromedio"))

                    TxtMoneda19.TextoSQL(dr("IVA"))
                    TxtMoneda29.TextoSQL(dr("DESC"))
                    TxtMoneda21.TextoSQL(dr("DESC"))
                    TxtMoneda23.TextoSQL(TxtMoneda23.Text)
                    TxtMoneda20.TextoSQL(dr("COHEFICIENTE"))
                    TxtMoneda30.TextoSQL(dr("PORCENCOMI"))

                    ' The currency and decimal routines run on the filled controls before the line
                    ' is added.
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    If _asd <> 1 Then
                        MakeDataSet(dr("LINEAPEDIDO"))

                    End If
                    ' Entry controls are cleared after each line so the next line starts empty.
                    limpiarDetalle()

                End While
            Finally
                ' The reader is always closed, even on error. The grid is then bound with its last
                ' row selected, or cleared when no line was loaded.
                dr.Close()
                MakeDataStyle()
                Try
                    If .Rows.Count <> 0 Then
                        dgDetalle.DataSource = myDataSet.tables("detVentas")
                        Dim _CurRow As Integer = .Rows.Count - 1
                        Dim colCurrentCell As New DataGridCell(_CurRow, 0)
                        dgDetalle.CurrentCell = colCurrentCell
                    Else
                        dgDetalle.TableStyles.Clear()
                        dgDetalle.DataSource = Nothing
                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            End Try
            ' Buttons are disabled after loading, and the cursor returns to barcode entry.
            Me.DeshabilitarBotones()
            TextBox9.Focus()
        End With
    End Sub


    Private Sub TextBox24_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox24.LostFocus
        TextBox2.Focus()
    End Sub

    Private Sub Ventas_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated



    End Sub

    Private Sub Ventas_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

    End Sub


    ''' <summary>
    ''' Reuses the customer validation logic with null arguments to refresh the balance.
    ''' </summary>
    Private Sub btnRefrescarSaldoCliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefrescarSaldoCliente.Click
        TextBox2_Validated(Nothing, Nothing)
    End Sub

    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
    End Sub

    ''' <summary>
    ''' Sets TextBox27 to "001" or "002" from the checked option; if neither is checked it is left
    ''' unchanged. When EstadoDetalle is 2, a line with the same code and branch as the current
    ''' entry clears the entry controls. An empty table skips the scan.
    ''' </summary>
    Private Sub RadioButton5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.Validated
        Dim sucursaltras As String
        Dim codtran As String

        If RadioButton5.Checked = True Then
            codtran = 17
            TextBox27.Text = "001"
        ElseIf RadioButton6.Checked = True Then
            codtran = 18
            TextBox27.Text = "002"
        End If

        ' The loop is 1-based, so each row is read at index i − 1.
        For i = 1 To detVentas.Rows.Count()
            sucursaltras = detVentas.Rows(i - 1).Item("SUC")
            If detVentas.Rows(i - 1).Item("codigo") = TextBox9.Text And detVentas.Rows(i - 1).Item("SUC") = TextBox27.Text And RadioButton5.Checked = True And EstadoDetalle = 2 Then
                MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""
                TextBox9.Focus()
                Exit Sub
            ElseIf detVentas.Rows(i - 1).Item("codigo") = TextBox9.Text And sucursaltras = TextBox27.Text And RadioButton6.Checked = True And EstadoDetalle = 2 Then
                MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""

                TextBox9.Focus()
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Same duplicate check as RadioButton5_Validated, except it does not move focus to TextBox9
    ''' after clearing.
    ''' </summary>
    Private Sub RadioButton6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.Validated
        Dim sucursaltras As String
        Dim codtran As String

        If RadioButton5.Checked = True Then
            codtran = 17
            TextBox27.Text = "001"
        ElseIf RadioButton6.Checked = True Then
            codtran = 18
            TextBox27.Text = "002"
        End If

        For i = 1 To detVentas.Rows.Count()
            sucursaltras = detVentas.Rows(i - 1).Item("SUC")
            If detVentas.Rows(i - 1).Item("codigo") = TextBox9.Text And detVentas.Rows(i - 1).Item("SUC") = TextBox27.Text And RadioButton5.Checked = True And EstadoDetalle = 2 Then
                MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""
                Exit Sub
            ElseIf detVentas.Rows(i - 1).Item("codigo") = TextBox9.Text And sucursaltras = TextBox27.Text And RadioButton6.Checked = True And EstadoDetalle = 2 Then
                MsgBox("Este producto ya fue ingresado 2 veces.Para esta sucursal")
                TextBox9.Text = ""
                TextBox10.Text = ""
                TxtMoneda3.Text = ""
                TxtMoneda4.Text = ""
                TxtMoneda5.Text = ""
                TxtMoneda6.Text = ""

                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enter jumps to barcode entry, and a NUL character is swallowed.
    ''' </summary>
    Private Sub RadioButton5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton5.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox9.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub RadioButton6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton6.KeyPress
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                TextBox9.Focus()
            Case 0
                e.Handled = True
        End Select
    End Sub

    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter

    End Sub

End Class
End Namespace

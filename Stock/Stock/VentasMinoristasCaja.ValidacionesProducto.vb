' Validation for the retail sale form's product code field and its package quantity field. When
' the product code is validated, the code first applies a row limit to the detail. It then
' resolves the code as a 6- or 13-character barcode, a gift card or a plain CODIGOBARRA, and loads
' the product's cost, discount, VAT and coefficient into the form. Next it totals the product's
' quantity already in detVentas, recalculates price and subtotal, checks stock with a supervisor
' override, and adds the line. Form-level state (EstadoDetalle, eliminardetallesgrilla,
' autorizado, banlong12, NoForzarBajaLineaParaPoderAplicarLosDescuentos) carries decisions between
' these steps and between calls.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports BD
Imports Funcion

Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs whenever the product code loses focus. It can also be called with Nothing for both
    ''' arguments, which loads the product but skips the stock check and the adding of the line.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Nothing is done while cmdGrabar is disabled, not even the reset of
        ' eliminardetallesgrilla at the end.
        If Not cmdGrabar.Enabled Then Exit Sub

        ' MODIFICAPRECIO 0 locks the unit price and any other value unlocks it. A product found in
        ' VENTASCONFIG as a discount product unlocks it again further down.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        ' banlong12 is cleared on every validation and set to 1 only by the barcode checks below.
        ' Later it lets the stock block run even when the code does not start with a digit.
        banlong12 = 0

        ' An empty code skips all work, leaving only the reset of eliminardetallesgrilla.
        If TextBox9.Text <> "" Then
            'VERIFICACION LIMITE MAXIMO DE PRODUCTOS
            If TextBox3.Tag = RANGOTICKET Then
                If detVentas.Rows.Count = 5 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 And nomImpresora.Equals("") = False Then
                    MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If TextBox3.Text = "AUI" Or TextBox3.Text = "310" Then
                    If dtEnvase.Rows.Count = 0 Then
                        If (Label42.Text = "") Then
                            If detVentas.Rows.Count = 11 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                                MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        Else
                            If detVentas.Rows.Count = 10 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                                MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    Else
                        If (Label42.Text = "") Then
                            If detVentas.Rows.Count = 4 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                                MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        Else
                            If detVentas.Rows.Count = 3 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                                MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    If detVentas.Rows.Count = 3000 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 Then
                        MsgBox("Ha llegado al Límite de impresión de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            End If

            Dim CantidadesEnCodigoBarras As String
            ' A six-character code is looked up directly as CODIGOBARRA. banlong12 becomes 1 only
            ' when UNIDAD is 1 and the product is active, updates stock, has PESOMAXIMO above 0
            ' and a non-empty CODIGOBALANZA.
            If TextBox9.Text.Length = 6 Then
                CantidadesEnCodigoBarras = funcion.Verificar_ValorEntero("UNIDAD", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo)
                Dim ExistePesoMaximoEnPesables As Integer = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & " AND PESOMAXIMO > 0 AND ACTUALIZARSTOCK = 1 AND PRODUCTOACTIVO = 1")
                Dim ExisteCodigoBalanzaEnPesables As Integer = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text.Trim, EmpCodigo & " AND ISNULL(CODIGOBALANZA, '') <> ''")

                If CantidadesEnCodigoBarras = 1 And ExistePesoMaximoEnPesables > 0 And ExisteCodigoBalanzaEnPesables > 0 Then
                    banlong12 = 1
                End If
            End If

            Dim mPesable As String
            Dim CodBarraOriginal As String
            Dim Tarjeta As Long

            ' For a 13-character code, characters two to seven are the CODIGOORIGINAL, so
            ' "2123456012345" gives "123456". The same three checks decide whether
            ' CodigoBarraUnidad handles it and the flow continues.
            If TextBox9.Text.Length = 13 Then

                CodBarraOriginal = TextBox9.Text.Substring(1, 6)
                mPesable = funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODIGOORIGINAL", CodBarraOriginal, EmpCodigo)

                CantidadesEnCodigoBarras = funcion.Descripcion_Tabla("UNIDAD", "PRODUCTOS", "CODIGOORIGINAL", CodBarraOriginal, EmpCodigo)

                Dim ExistePesoMaximoEnPesables As Integer = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", CodBarraOriginal, EmpCodigo & " AND PESOMAXIMO > 0 AND ACTUALIZARSTOCK = 1 AND PRODUCTOACTIVO = 1")
                Dim ExisteCodigoBalanzaEnPesables As Integer = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOORIGINAL", CodBarraOriginal, EmpCodigo & " AND ISNULL(CODIGOBALANZA, '') <> ''")
                If CantidadesEnCodigoBarras = 1 And ExistePesoMaximoEnPesables > 0 And ExisteCodigoBalanzaEnPesables > 0 Then
                    CodigoBarraUnidad(CType(CantidadesEnCodigoBarras, Short))
                    banlong12 = 1
                Else
                    ' When the three checks fail, a weighable or unit product is handed entirely
                    ' to CodigoBarra and validation stops here.
                    If mPesable = 1 Or CantidadesEnCodigoBarras = 1 Then
                        CodigoBarra(CantidadesEnCodigoBarras)
                        Exit Sub
                    Else
                        ' Otherwise the first four characters ("2123" in the example above) are
                        ' tried as a gift card product. A TDJREGALO of 1 with vueltaregalo 0
                        ' passes the whole numeric code to ExistenciaTarjetadeRegalo and stops.
                        CodBarraOriginal = TextBox9.Text.Substring(0, 4)
                        Tarjeta = sentFuncion.Validar_Tabla("ISNULL(TDJREGALO,0) ", "PRODUCTOS", "CODIGOORIGINAL", CodBarraOriginal, EmpCodigo)
                        If Tarjeta = 1 And vueltaregalo = 0 Then
                            ExistenciaTarjetadeRegalo(Val(TextBox9.Text), CodBarraOriginal)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            ' The full text is matched as CODIGOBARRA among active products. A Tag of 0 means no
            ' match and leads to the not-found message.
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            If Val(TextBox9.Tag) <> 0 Then
                If funcion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then
                    productoDescuento = True
                    TxtMoneda4.ReadOnly = False
                Else
                    productoDescuento = False
                End If

                ' Only the first row of ProductoDatos is read, so a found product is expected to
                ' return at least one row.
                dtDatos.Rows().Clear()
                dtDatos = sentVentas.ProductoDatos(TextBox9.Tag)

                Me.TextBox10.Text = dtDatos.Rows(0)("DESPRODUCTO")
                Me.TextBox10.Tag = dtDatos.Rows(0)("CODMONEDA")

                ' These run after the product's currency code has been stored in TextBox10.Tag.
                DecimalProducto()
                CotizacionMonedaProducto()

                TxtMoneda18.Text = CDec(dtDatos.Rows(0)("ULTIMOCOSTO"))
                TxtMoneda31.Text = CDec(dtDatos.Rows(0)("COSTOPP"))
                TxtMoneda21.Text = CDec(dtDatos.Rows(0)("PORCENTAJEDESCUENTO"))
                TxtMoneda19.Text = CDec(dtDatos.Rows(0)("PORCENTAJEIVA"))
                TxtMoneda20.Text = CDec(dtDatos.Rows(0)("COHEFICIENTE"))

                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)

                TxtMoneda20.TextoSQL(TxtMoneda20.Text)

                ' cantidadAcumulada is this product's total quantity in the sale, computed before
                ' recalcularPrecio. With EstadoDetalle 2 and eliminardetallesgrilla 1, every
                ' matching row is summed.
                cantidadAcumulada = 0

                If EstadoDetalle = 2 And eliminardetallesgrilla = 1 Then
                    Dim row As DataRow
                    Dim RowNumber As Integer = dgDetalle.CurrentRowIndex
                    Dim i As Integer = 0
                    For Each row In detVentas.Rows
                        If CInt(row("CODPRODUCTO")) = TextBox9.Tag Then
                            cantidadAcumulada += CDec(row("CANTIDAD"))
                        End If
                        i = i + 1
                    Next

                    If eliminardetallesgrilla = 0 Then
                        If TxtMoneda3.Text <> "" Then
                            cantidadAcumulada += CDec(TxtMoneda3.Text)
                        End If
                    End If

                ElseIf EstadoDetalle = 2 And eliminardetallesgrilla = 0 Then
                    Dim row As DataRow
                    Dim RowNumber As Integer = dgDetalle.CurrentRowIndex
                    Dim i As Integer = 0

                    For Each row In detVentas.Rows
                        If CInt(row("CODPRODUCTO")) = TextBox9.Tag Then
                            ' With EstadoDetalle 2 and eliminardetallesgrilla 0, the row at the
                            ' grid's current index is left out. TxtMoneda3 is added in its place.
                            If i <> RowNumber Then
                                cantidadAcumulada += CDec(row("CANTIDAD"))
                            End If
                        End If
                        i = i + 1
                    Next

                    If eliminardetallesgrilla = 0 Then
                        If TxtMoneda3.Text <> "" Then
                            cantidadAcumulada += CDec(TxtMoneda3.Text)
                        End If
                    End If
                Else
                    ' In any other state the count starts from TxtMoneda3, or 1 when it is empty,
                    ' and adds every matching row. For example, 2 typed plus rows of 3 and 1 gives
                    ' 6.
                    If TxtMoneda3.Text = "" Then
                        cantidadAcumulada = "1"
                    Else
                        cantidadAcumulada = TxtMoneda3.Text
                    End If

                    Dim row As DataRow
                    For Each row In detVentas.Rows
                        If CInt(row("CODPRODUCTO")) = TextBox9.Tag Then
                            cantidadAcumulada += CDec(row("CANTIDAD"))
                        End If
                    Next

                End If

                ' Runs after cantidadAcumulada is set, so the price reflects the product's whole
                ' quantity in the sale.
                recalcularPrecio()

                ' The subtotal is computed only when a quantity has been typed.
                If CType(Me.cmdGrabar.Enabled, Boolean) = True And Me.TxtMoneda3.Text <> "" Then
                    Dim desc, cantidad, Cohef, precio As Decimal

                    If Me.TxtMoneda35.Text = "" Then
                        TxtMoneda35.TextoSQL(0)
                        TxtMoneda35.Tag = 0
                    End If

                    desc = TxtMoneda35.Text
                    cantidad = Me.TxtMoneda3.Text
                    ' The package coefficient comes from TxtMoneda35.Tag and falls back to 1 when
                    ' the Tag is not numeric.
                    If IsNumeric(Me.TxtMoneda35.Tag) Then
                        Cohef = Me.TxtMoneda35.Tag
                    Else
                        Cohef = 1
                    End If

                    precio = Me.TxtMoneda4.Text

                    ' With MODIFICAPRECIO 2, a price below precioventalista is reported and the
                    ' field is reset to the list price.
                    If MODIFICAPRECIO = 2 Then
                        If precio < Me.precioventalista Then
                            Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                            Me.TxtMoneda4.TextoSQL(Me.precioventalista)
                            Me.TxtMoneda4.Focus()
                        End If
                    End If


                    ' A package count replaces the typed quantity. For example, 2 packages with
                    ' coefficient 12 give 24 units, which at 1.50 makes 36.00.
                    If desc > 0 Then
                        cantidad = (desc * Cohef)
                    End If

                    ' The rounded amount goes to TxtMoneda5 when the client is exempt or the VAT
                    ' percentage is 0, and to TxtMoneda6 otherwise. The other field is set to 0.
                    If ClienteExento <> 1 Then
                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoSQL(Math.Round((cantidad * precio), canDecimales))
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(Math.Round((cantidad * precio), canDecimales))
                        End If
                    Else
                        TxtMoneda5.TextoSQL(Math.Round((cantidad * precio), canDecimales))
                        TxtMoneda6.Text = 0
                    End If

                End If

                ' Limits the decimals allowed in the quantity field for this product, using
                ' CANDECIMALESCANTIDAD.
                funcion.restringeCantDecimales(CLng(TextBox9.Tag), Me.TxtMoneda3, CANDECIMALESCANTIDAD, EmpCodigo, Me.Name)

            Else

                ' After an unknown code the detail is cleared, but the flow still reaches the
                ' stock block below.
                Mensaje("El codigo de producto no existe", WinPopup1)

                limpiarDetalle()
                Me.TextBox9.Focus()

            End If

            'verificar stock del producto
            If Not (sender Is Nothing And e Is Nothing) Then
                ' Exceptions raised anywhere in the stock check and line insertion are caught and
                ' nothing further is done.
                Try
                    Dim codigo As String = TextBox9.Text.Substring(0, 1)

                    ' Only codes not resolved as weighable or gift card continue. They must start
                    ' with a digit or have banlong12 set.
                    If mPesable = 0 And Tarjeta = 0 Then
                        If IsNumeric(codigo) Or banlong12 = 1 Then
                            If Not (banlong12 = 1) Then
                                ' Unless NoForzarBajaLineaParaPoderAplicarLosDescuentos is set, a
                                ' plain code forces a quantity of 1 and zeroes both package
                                ' fields.
                                If Not NoForzarBajaLineaParaPoderAplicarLosDescuentos Then
                                    Me.TxtMoneda3.Text = 1
                                    TxtMoneda33.TextoSQL(0)
                                    TxtMoneda35.TextoSQL(0)
                                    Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
                                End If
                            End If
                            recalcularPrecio()
                            Dim cantidadLinea As Integer = 0

                            ' cantidadLinea comes from calcularCantLinea over detVentas and is
                            ' checked against stock together with the typed quantity.
                            cantidadLinea = sentVentas.calcularCantLinea(detVentas, EstadoDetalle, Linea, TextBox9.Tag)

                            ' Stock is checked only when condicionControlStock allows it for this
                            ' product and TextBox17.Tag. An existencia of 0, a negative one, or
                            ' one below the quantity or cantidadLinea asks Permisosupervisor. For
                            ' example, stock 3 against quantity 5 reports "Solo posee 3".
                            If sentVentas.condicionControlStock(TextBox9.Tag, TextBox17.Tag, EmpCodigo, Me.Name) Then
                                Dim existencia As Decimal = sentVentas.verificarExistencia(TextBox9.Tag, TextBox17.Tag, Me.TxtMoneda3.Text.Trim(), cantidadLinea, STOCKNEGATIVO, EmpCodigo, Me.Name)
                                If existencia = 0 Then
                                    ' The prompt is skipped when autorizado is already 1 or
                                    ' EstadoDetalle is 2. A refusal leaves without adding the
                                    ' line, and an approval sets autorizado to 1 for later
                                    ' validations.
                                    If autorizado = 0 And Not EstadoDetalle = 2 Then
                                        If Not Permisosupervisor("Este producto no tiene existencia en esta Sucursal...Verifique!!!") Then
                                            autorizado = 0
                                            Exit Sub
                                        Else
                                            autorizado = 1
                                        End If
                                    End If
                                ElseIf existencia < 0 Then
                                    If autorizado = 0 And Not EstadoDetalle = 2 Then
                                        If Not Permisosupervisor("Este producto no tiene suficiente existencia en esta Sucursal. Solo posee " & System.Math.Round(existencia, 2).ToString() + "  de este producto!  ") Then
                                            autorizado = 0
                                            Exit Sub
                                        Else
                                            autorizado = 1
                                        End If
                                    End If
                                Else
                                    If CDec(Me.TxtMoneda3.Text) > existencia Or cantidadLinea > existencia Then
                                        If autorizado = 0 And Not EstadoDetalle = 2 Then
                                            If Not Permisosupervisor("Este producto no tiene suficiente existencia en esta Sucursal. Solo posee " & System.Math.Round(existencia, 2).ToString() + "  de este producto!  ") Then
                                                autorizado = 0
                                                Exit Sub
                                            Else
                                                autorizado = 1
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            ' The line is added only when the flag is clear. When the flag is set
                            ' it is cleared instead, so it affects a single validation.
                            recalcularDetalle()
                            If Not NoForzarBajaLineaParaPoderAplicarLosDescuentos Then
                                agregarDetalle()
                            Else
                                NoForzarBajaLineaParaPoderAplicarLosDescuentos = False
                            End If
                            TextBox9.Focus()

                        End If
                    End If

                Catch ex As Exception
                End Try
            End If


        End If

        ' Reached only by paths without an early Exit Sub. Those paths leave
        ' eliminardetallesgrilla as it was.
        eliminardetallesgrilla = 0

    End Sub

    ''' <summary>
    ''' Handles the package quantity field for the product currently held in TextBox9.Tag.
    ''' </summary>
    Private Sub TxtMoneda33_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda33.Validated
        If CType(Me.cmdGrabar.Enabled, Boolean) = True Then
            Dim mpesable As String
            mpesable = funcion.Descripcion_Tabla("PESABLE", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            ' For a weighable product with a numeric value, the unit of measure with NUMMEDIDA
            ' "02" is looked up. The product is then matched against that unit, with the product
            ' filter joined into the column argument.
            If IsNumeric(Me.TxtMoneda33.Text) And mpesable = "1" Then
                Dim codmedidaEnvase As String
                codmedidaEnvase = funcion.Descripcion_Tabla("CODMEDIDA", "UNIDADMEDIDA", "NUMMEDIDA", "02", EmpCodigo)
                Dim codmedidaProducto As String
                codmedidaProducto = funcion.Descripcion_Tabla("CODMEDIDA", "PRODUCTOS", "CODPRODUCTO = " & TextBox9.Tag & " AND CODMEDIDA", codmedidaEnvase, EmpCodigo)
                ' MostrarEnvase is called only for a positive value on a product whose lookup did
                ' not return "0".
                If CDec(Me.TxtMoneda33.Text) > 0 And codmedidaProducto <> "0" Then
                    MostrarEnvase()
                End If
            Else
                ' In all other cases dtEnvase's view is filtered to the current line, which is
                ' Linea when EstadoDetalle is 2 and otherwise the next row number (5 when 4 rows
                ' exist). The field is then set to 0.
                If Me.EstadoDetalle = 2 Then
                    dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
                Else
                    dtEnvase.DefaultView.RowFilter = "Lin = " & (Me.detVentas.Rows.Count + 1) & " and CodProducto = " & TextBox9.Tag
                End If

                Me.TxtMoneda33.TextoSQL(0)
            End If
        End If

    End Sub

End Class
End Namespace

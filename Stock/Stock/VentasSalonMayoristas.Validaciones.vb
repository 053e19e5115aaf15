' Validation handlers for a sales form. Each runs when its input loses focus and mostly acts only
' while cmdGrabar is enabled. They resolve typed codes to internal codes stored in each control's
' Tag, then fill dependent fields from the database. The voucher type picks the printer and next
' voucher number. The client fills type, credit limit, balance, due days and vendor. The product
' then prices the detail line from those client values. Shared form state links the handlers:
' ClienteExento, TextBox11, nomImpresora, canDecimales and MODIFICAPRECIO. So the client and
' voucher should be validated before a product is entered.
Imports Funcion
Imports BD
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Namespace Stock
Partial Public Class VentasSalonMayoristas
    Inherits System.Windows.Forms.Form

#Region "VARIABLES AMBITO DE CLASE ------------------------------------------------------------------"

#End Region

#Region "EVENTOS TEXTBOX------------------------------------------------------------------"
    Private Sub TextBox3_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox3.Validated

        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)

        ' Printer and number lookup happens only while editing and only if the voucher field is
        ' editable; the code below relies on TextBox3.Tag holding the resolved voucher code, with
        ' 0 when none matched.
        If cmdGrabar.Enabled And Not TextBox3.ReadOnly = True Then
            If Not TextBox3.Tag = 0 Then
                'TRAER NOMBRE DE LA IMPRESORA Y NUMERO DE COMPROBANTE
                nomImpresora = ""
                Try
                    ' Rows are keyed by branch, voucher code and this machine's IP; the IP is
                    ' passed as the value for the trailing "AND IP" column of the condition text.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, EmpCodigo)
                    ' ULTIMO is read only when a row exists; otherwise the number stays blank and
                    ' no numbering is proposed.
                    If (funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, CStr(EmpCodigo))) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If
                    If Not TextBox4.Text = "" Then
                        ' The next number is the last one used plus one, e.g. ULTIMO 150 gives
                        ' 151.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        ' If the number passes the RANGO2 limit it is cleared. Exit Sub inside Try
                        ' still runs the Finally block, so the printer is checked anyway.
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", Principal.IpMaquina, CStr(EmpCodigo)) Then
                            TextBox4.Text = ""
                            Exit Sub
                        End If
                        ' Tag keeps the bare sequence, while Text shows "001", then
                        ' PuntoExpedicion, then the sequence, e.g. 151 is appended after those two
                        ' parts.
                        TextBox4.Tag = TextBox4.Text
                        Me.Sucursal = "001"
                        TextBox4.Text = ("001" & PuntoExpedicion & TextBox4.Tag)
                        ' TextBox4's validation is run directly with Nothing arguments, so the
                        ' composed number is checked as if typed; that handler must not use sender
                        ' or e.
                        TextBox4_Validated(Nothing, Nothing)
                    End If
                Catch
                    ' Any failure in the lookups resets voucher, description and number, so the
                    ' user must choose the voucher again.
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' Finally runs after success, after the range exit and after the Catch; an
                    ' empty name or "0" both count as no printer configured.
                    If nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        ' A PrintDocument is used only to test whether the name is a valid
                        ' installed printer. An invalid name clears nomImpresora, which TextBox9's
                        ' ticket limit check then sees as no printer.
                        Dim comproImpresora As New System.Drawing.Printing.PrintDocument()
                        comproImpresora.PrinterSettings.PrinterName = nomImpresora
                        If (Not comproImpresora.PrinterSettings.IsValid) Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        comproImpresora.Dispose()
                    End If
                End Try
            Else
                ' Tag 0 means no voucher matched, so printer and number are cleared.
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub Fecha1_Validated(sender As System.Object, e As System.EventArgs) Handles Fecha1.Validated
        ' The date control's own message is shown even when not editing.
        Mensaje(Fecha1.Mensaje, WinPopup1)

        If Not cmdGrabar.Enabled Then Exit Sub

        ' ControlFechaCierre must accept the date, which has to be later than the current closing
        ' date. Otherwise the date is cleared and focus returns so the user cannot move on with
        ' it.
        If Not ControlFechaCierre(Fecha1.FechaCadena) Then
            Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
            Fecha1.Text = ""
            Fecha1.Focus()
            Exit Sub
        Else

        End If
    End Sub

    Private Sub TextBox2_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label19, "CODCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMCLIENTE", EmpCodigo), WinPopup1)

        If cmdGrabar.Enabled Then
            If Not TextBox2.Text = "" Then
                ' The client type lands in TextBox11, which TextBox9 later uses to choose the
                ' price list.
                TextBox11.Text = funcion.Validar_Tabla("CODTIPOCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo)
                ' The column argument is an SQL fragment spliced into the helper's query so that
                ' ISNULL(LIMCREDITO,0) is returned and a null limit becomes 0.
                LimiteCredito = CDec(funcion.Descripcion_Tabla("'') AS NADA,ISNULL(LIMCREDITO,0", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo))
                ' No balance is computed for the generic client code; others get it in the
                ' currency in TextBox6.Tag up to the entered date.
                If TextBox2.Tag <> CLIENTESGENERALES Then
                    saldo = funcion.SaldoCliente(CLng(TextBox2.Tag), CLng(TextBox6.Tag), TxtMoneda1.TxtMonedaBase, Fecha1.FechaCadena, EmpCodigo)
                End If
                ' Val turns an empty result into 0.
                diasVencimiento = Val(funcion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), CStr(EmpCodigo)))
                ' CalcularSaldo runs before the 30-day default is applied, but PrimerVencimiento
                ' runs after it, so a client with 0 days gets a first due date 30 days out.
                CalcularSaldo()
                If diasVencimiento = 0 Then diasVencimiento = 30
                PrimerVencimiento()
                TextBox18.Text = funcion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
                ' ClienteExento = 1 makes TextBox9 skip the price coefficient and put the line
                ' total in TxtMoneda5.
                ClienteExento = Val(funcion.Descripcion_Tabla("CLIENTEEXENTO", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), EmpCodigo))
                ' The vendor is reached by chained lookups: the client's CODVENDEDOR, then
                ' NUMVENDEDOR, then DESVENDEDOR for the label.
                TextBox7.Tag = funcion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TextBox2.Text.Trim(), CStr(EmpCodigo))
                TextBox7.Text = funcion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CStr(TextBox7.Tag), EmpCodigo)
                Label29.Text = funcion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox7.Text.Trim(), EmpCodigo)
            End If
        End If
    End Sub

    Private Sub TextBox7_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox7, Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), WinPopup1)
    End Sub

    Private Sub TextBox6_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox6.Validated
        ' The helper needs a label, but the currency description is not displayed, so a throwaway
        ' Label receives it.
        Dim Label1 As New Label()
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label1, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' Tag 0 means the currency did not resolve, so the default currency is loaded; otherwise
        ' its decimals and exchange rate are loaded.
        If TextBox6.Tag = 0 Then
            Call MonedaPredeterminada()
        Else
            Call DecimalMoneda()
            Call MonedaCotizacion()
        End If
    End Sub

    Private Sub TextBox9_Validated(sender As System.Object, e As System.EventArgs) Handles TextBox9.Validated

        If cmdGrabar.Enabled = False Then Exit Sub

        ' MODIFICAPRECIO 0 locks the price; any other value unlocks it, and 2 also enforces the
        ' list-price floor further down.
        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        If Not TextBox9.Text = "" Then
            ' Detail row limits: ticket vouchers stop at 5 rows, and only when a printer is set;
            ' other vouchers stop at 11, or 10 when Label42 has text. The limits apply only to a
            ' new line (EstadoDetalle 0) with no budget rows loaded, e.g. a sixth ticket line is
            ' rejected.
            If TextBox3.Tag = RANGOTICKET Then
                If detVentas.Rows.Count = 5 And dtPresupuestoVenta.Rows.Count = 0 And EstadoDetalle = 0 And Not nomImpresora.Equals("") Then
                    MsgBox("Ha llegado al Límite de Productos en el Detalle", MsgBoxStyle.Information, "Venta")
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                End If
            Else
                If Label42.Text = "" Then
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
            End If

            ' A 13-character entry is handled as a barcode by CodigoBarra; shorter or longer
            ' entries are matched against CODIGOBARRA among active products.
            If TextBox9.Text.Length = 13 Then
                CodigoBarra()
                Exit Sub
            Else
                TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(EmpCodigo) & "AND PRODUCTOACTIVO = 1")
                If Not Val(TextBox9.Tag) = 0 Then
                    ' A product listed as PRODUCTODESCUENTO unlocks the price whatever
                    ' MODIFICAPRECIO says, and skips list pricing: quantity defaults to 1 and
                    ' price to 0.
                    If funcion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "PRODUCTODESCUENTO", CStr(Val(Me.TextBox9.Tag)), CStr(EmpCodigo)) > 0 Then
                        productoDescuento = True
                        TxtMoneda4.ReadOnly = False
                    Else
                        productoDescuento = False
                    End If
                    dtDatos.Rows.Clear()
                    ' The first row of the product data is read without a count check.
                    dtDatos = sentVentas.ProductoDatos(CLng(Me.TextBox9.Tag))
                    Me.TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                    Me.TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                    DecimalProducto()
                    CotizacionMonedaProducto()
                    Me.TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                    Me.TxtMoneda31.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                    Me.TxtMoneda21.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEDESCUENTO"))
                    Me.TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEIVA"))
                    Me.TxtMoneda20.Text = CDec(dtDatos.Rows(0).Item("COHEFICIENTE"))
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda31.TextoSQL(TxtMoneda31.Text)
                    TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                    If productoDescuento = False Then
                        ' Retail clients get the MAYORISTA price once the quantity reaches the
                        ' product's CANTIDADMAYORISTA, e.g. threshold 12 and quantity 12; a zero
                        ' threshold or non-numeric quantity keeps the client's own list.
                        If Val(TextBox11.Text) = MINORISTA Then
                            Dim cantidadmayorista As Decimal
                            cantidadmayorista = funcion.Descripcion_Tabla("''), (CANTIDADMAYORISTA", "PRODUCTOS", "CODPRODUCTO", CStr(Val(Me.TextBox9.Tag)), EmpCodigo)
                            If cantidadmayorista > 0 And IsNumeric(TxtMoneda3.Text) Then
                                If CDec(TxtMoneda3.Text) >= cantidadmayorista Then
                                    PrecioSinIva = SugerirPrecio(CLng(Me.TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), MAYORISTA)
                                    ' When the wholesale price is 0, it is retried with the second
                                    ' argument set to 0.
                                    If PrecioSinIva = 0 Then
                                        PrecioSinIva = SugerirPrecio(CLng(Me.TextBox9.Tag), 0, CLng(TextBox14.Tag), MAYORISTA)
                                    End If
                                Else
                                    PrecioSinIva = SugerirPrecio(CLng(Me.TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), CLng(TextBox11.Text))
                                End If
                            Else
                                PrecioSinIva = SugerirPrecio(CLng(Me.TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), CLng(TextBox11.Text))
                            End If
                        Else
                            PrecioSinIva = SugerirPrecio(CLng(Me.TextBox9.Tag), CLng(TextBox17.Tag), CLng(TextBox14.Tag), CLng(TextBox11.Text))
                        End If
                        ' If every branch still gives 0, one more try with 0 uses the client's own
                        ' type; a final 0 means no price, and the line is cleared.
                        If PrecioSinIva = 0 Then
                            PrecioSinIva = SugerirPrecio(CLng(Me.TextBox9.Tag), 0, CLng(TextBox14.Tag), CLng(TextBox11.Text))
                            If PrecioSinIva = 0 Then
                                Mensaje("Producto no tiene precio", WinPopup1)
                                limpiarDetalle()
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If

                        ' Exempt clients get the bare price; others are multiplied by
                        ' COHEFICIENTE, with 0 treated as 1, e.g. 100 × 1.1 = 110, rounded to
                        ' canDecimales.
                        If ClienteExento = 1 Then
                            TxtMoneda4.TextoSQL(CStr(Math.Round(PrecioSinIva, canDecimales)))
                        Else
                            If CDec(Me.TxtMoneda20.Text) = 0 Then TxtMoneda20.Text = 1
                            TxtMoneda4.TextoSQL(CStr(Math.Round(PrecioSinIva * CDec(Me.TxtMoneda20.Text), canDecimales)))
                        End If
                        ' precioventalista keeps this list price for the MODIFICAPRECIO = 2 floor
                        ' check.
                        precioventalista = TxtMoneda4.Text
                    Else
                        If Me.TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(1)
                        TxtMoneda4.TextoSQL(0)
                    End If

                    If cmdGrabar.Enabled And Not TxtMoneda3.Text = "" Then
                        Dim Unidades As Decimal
                        ' When TxtMoneda35 holds units above 0, the quantity becomes units × its
                        ' Tag factor (1 if the Tag is not numeric), e.g. 3 × 12 = 36.
                        Unidades = CDec(Me.TxtMoneda35.Text)
                        Dim Cantidad As Decimal = CDec(Me.TxtMoneda3.Text)
                        Dim Valor As Decimal
                        If IsNumeric((Me.TxtMoneda35.Tag)) Then
                            Valor = Me.TxtMoneda35.Tag
                        Else : Valor = 1
                        End If
                        Dim Precio As Decimal = CDec(Me.TxtMoneda4.Text)

                        If MODIFICAPRECIO = 2 Then
                            If Precio < precioventalista Then
                                Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)
                                TxtMoneda4.TextoSQL(CStr(precioventalista))
                                TxtMoneda4.Focus()
                            End If
                        End If

                        If (Unidades > 0) Then
                            Cantidad = Unidades * Valor
                        End If

                        ' The line total goes to TxtMoneda5 when IVA is 0 or the client is exempt,
                        ' else to TxtMoneda6, and the other is zeroed, e.g. 36 × 110 = 3960 in
                        ' TxtMoneda6.
                        If ClienteExento <> 1 Then
                            If Me.TxtMoneda19.Text = 0 Then
                                TxtMoneda5.TextoSQL(CStr(Math.Round(Cantidad * Precio, canDecimales)))
                                Me.TxtMoneda6.Text = 0
                            Else
                                Me.TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(CStr(Math.Round(Cantidad * Precio, canDecimales)))
                            End If
                        Else
                            TxtMoneda5.TextoSQL(CStr(Math.Round(Cantidad * Precio, canDecimales)))
                            Me.TxtMoneda6.Text = 0
                        End If
                    End If
                Else
                    ' A Tag of 0 means no active product matched the code.
                    Mensaje("El codigo de producto no existe", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            End If
        End If
    End Sub

#End Region

#Region "EVENTOST TXTMONEDA------------------------------------------------------------------"
    Private Sub TxtMoneda33_Validated(sender As System.Object, e As System.EventArgs) Handles TxtMoneda33.Validated
        If Not cmdGrabar.Enabled Then Exit Sub

        ' A positive container quantity opens MostrarEnvase.
        If IsNumeric(TxtMoneda33.Text) Then
            If CDec(TxtMoneda33.Text) > 0 Then
                MostrarEnvase()
            End If
        Else
            ' With no numeric quantity, containers are filtered to the current line. When editing
            ' (EstadoDetalle 2) the line is Linea; for a new line it is the next row number, e.g.
            ' 3 rows gives Lin = 4. The field is then reset to 0.
            If EstadoDetalle = 2 Then
                dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
            Else
                dtEnvase.DefaultView.RowFilter = "Lin = " & Me.detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox9.Tag
            End If
            TxtMoneda33.TextoSQL(0)
        End If
    End Sub
#End Region
End Class
End Namespace

' Drives keyboard entry of sale detail lines on this sales form, looks up products, and checks the
' customer when the customer code box is left. Enter, Up (key code 38) and Down (key code 40) move
' focus along a fixed chain: product code, description, quantity, price, exempt amount, taxed
' amount, observation. BuscarProductos builds a filter and a price expression for the shared
' lookup routine Buscar_Tabla_Ultimo, then reads the chosen row from the shared fields
' campo_clave_tablas, campo_numero_tablas and campo_descripcion_tablas. TxtCliente_Validated runs
' database checks through sentfuncion in a fixed order and stops at the first one that fails,
' sending focus back to the customer box. Option Compare Text makes the string comparisons in this
' file ignore case.
Option Compare Text

Imports WinPopup
Imports MetroFramework
Imports FacturacionElectronica

Namespace stock
Partial Public Class VentaUnif2022
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the product lookup with prices converted to the main currency and tax included, and
    ''' copies the chosen product's number and description into the product boxes.
    ''' </summary>
    Private Sub BuscarProductos()

        ' The value from TxtCotizacion1 is the divisor for foreign-currency prices in the SQL
        ' below. It is changed from local format to invariant format: "7.350,50" loses its
        ' thousands dots to give "7350,50", and the comma becomes a point to give "7350.50".
        Dim tipoIva As String = TxtCotizacion1.Text
        tipoIva = tipoIva.Replace(".", "")
        tipoIva = tipoIva.Replace(",", ".")
        ' Text that is exactly "0" becomes "1", so the SQL division always has a nonzero divisor.
        If tipoIva = "0" Then tipoIva = "1"
        ' Parsing and printing with the invariant culture fixes the point as the decimal
        ' separator, so the number can be placed straight into the SQL text.
        tipoIva = Decimal.Parse(tipoIva, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
        Dim iva As String
        ' CALCIVA chooses where the tax percentage comes from: TxtMoneda19 when it is 0, otherwise
        ' TxtMoneda22. Both are then normalized the same way as the exchange-rate value above.
        If CALCIVA = 0 Then
            iva = TxtMoneda19.Text
        Else
            iva = CDec(TxtMoneda22.Text)
        End If
        iva = iva.Replace(".", "")
        iva = iva.Replace(",", ".")
        iva = Decimal.Parse(iva, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
        Dim conanticipo As Integer
        conanticipo = 0
        ' conanticipo is 1 only for an advance-payment sale that is not itself settled against an
        ' advance. In that case the lookup lists only products flagged PRODUCTOANTICIPO; otherwise
        ' it lists only products without the flag.
        If VentaAnticipo = True And VentaConAnticipo = 0 Then conanticipo = 1
        ' The filter matches the current price type (tipoprecio), the advance flag and the branch.
        ' ISNULL puts the current branch in place of a null SUCURSALPERTENECE, so unassigned
        ' products match any branch. Rows group by P.CODPRODUCTO. Stock is the sum of PS.CANTIDAD
        ' over branch rows, or '0' when there are none. The price is tax-inclusive: in the main
        ' currency it is PRECIOVENTA plus PRECIOVENTA*iva/100, so 100 at 10% gives 110. In another
        ' currency it is first multiplied by fnUltimaCotizacion for the sale date and divided by
        ' tipoIva. Quotes in the date are doubled for the SQL literal.
        Buscar_Tabla_Ultimo("PRODUCTOS P LEFT OUTER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO LEFT OUTER JOIN PRECIO PR ON P.CODPRODUCTO = PR.CODPRODUCTO LEFT OUTER JOIN TIPOCLIENTE TC ON PR.CODTIPOCLIENTE = TC.CODTIPOCLIENTE", "MAX(P.DESPRODUCTO)", "MAX(P.CODPRODUCTO)", "MAX(P.CODIGOBARRA)", "Buscar Productos", " TC.NUMTIPOCLIENTE = '" & CStr(tipoprecio) & "'" & vbCrLf & " AND ISNULL(P.PRODUCTOANTICIPO,0)= " & CStr(conanticipo) & " AND ISNULL(P.SUCURSALPERTENECE, '" & TxtSucursal.Tag & "') = " & TxtSucursal.Tag & " AND P.CODEMPRESA =", "P.CODPRODUCTO", "", "ISNULL(LTRIM(STR(SUM(PS.CANTIDAD),18," & CANDECIMALESCANTIDAD & ")),'0')", "Cantidad", "CASE WHEN MAX(PR.CODMONEDA) <> " & TxtMonedaPrincipal.Tag & " " & "THEN LTRIM(STR(ROUND((MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & CStr(EmpCodigo) & ",MAX(PR.CODMONEDA),CAST('" & TxtFechaVenta.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & tipoIva & ") + " & "(MAX(PR.PRECIOVENTA) * dbo.fnUltimaCotizacion(" & CStr(EmpCodigo) & ",MAX(PR.CODMONEDA),CAST('" & TxtFechaVenta.Text.Trim.Replace("'", "''") & "' AS DATETIME))/" & tipoIva & " * " & iva & " /100)," & canDecimales & "),18," & canDecimales & ")) " & "ELSE LTRIM(STR(MAX(PR.PRECIOVENTA) + (MAX(PR.PRECIOVENTA) * " & iva & "/100),18," & canDecimales & ")) END ", "Precio " + StrConv(LblMonedaPrincipal.Text.Trim, VbStrConv.ProperCase) + "", "", "", "", "", "", "")
        ' A nonzero key means a row was chosen. Otherwise the product boxes keep their current
        ' text.
        If campo_clave_tablas <> 0 Then
            TxtProducto.Text = campo_numero_tablas
            TxtProductoDescripcion.Text = campo_descripcion_tablas
        End If

    End Sub

    ''' <summary>
    ''' Up wraps from the first field of the detail chain back to the taxed amount, and Down goes to
    ''' quantity. Alt+P runs the LinkLabel1 click handler with no sender or arguments.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown, TxtProducto.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtDetalleGravada.Focus()
            Case 40
                TxtCantidad.Focus()
        End Select

        If e.Alt = True And e.KeyValue = Keys.P Then
            Call LinkLabel1_LinkClicked(Nothing, Nothing)

        End If

    End Sub

    ''' <summary>
    ''' Enter in the description box skips ahead to quantity. A character code of 0 is marked
    ''' handled so the box does not process it.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress, TxtProductoDescripcion.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtCantidad.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down in the description box move to the product code and to quantity.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown, TxtProductoDescripcion.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtProducto.Focus()
            Case 40
                TxtCantidad.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' When the form's Tag is at most 2, or the sale is settled against an advance, Enter in
    ''' quantity adds the line at once through AgregarDetalle and skips price entry. Otherwise focus
    ''' moves to the price box.
    ''' </summary>
    Private Sub Txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda28.KeyPress, TxtCantidad.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If Me.Tag <= 2 Or VentaConAnticipo = 1 Then
                AgregarDetalle()
            Else
                TxtProductoPrecio.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down in quantity move to the product code and to the price.
    ''' </summary>
    Private Sub Txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda28.KeyDown, TxtCantidad.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtProducto.Focus()
            Case 40
                TxtProductoPrecio.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' On an advance-payment sale, Enter in the price box replaces the observation with
    ''' "Presupuestos:" plus the budget number and moves there. Otherwise TxtFocus gets the marker
    ''' text "linea" before taking focus.
    ''' </summary>
    Private Sub Txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda29.KeyPress, TxtProductoPrecio.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If VentaAnticipo = True Then
                TxtObservacion.Text = "Presupuestos:" & TxtPresupuesto.Text.Trim
                TxtObservacion.Focus()
            Else
                TxtFocus.Text = "linea"
                TxtFocus.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down in the price box move to quantity and to the exempt amount.
    ''' </summary>
    Private Sub Txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda29.KeyDown, TxtProductoPrecio.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtCantidad.Focus()
            Case 40
                TxtDetalleExenta.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter in the exempt amount moves to the taxed amount.
    ''' </summary>
    Private Sub Txtmoneda5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda31.KeyPress, TxtDetalleExenta.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtDetalleGravada.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Branches like the price box, but on an advance-payment sale it moves to the observation
    ''' without changing its text.
    ''' </summary>
    Private Sub Txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda32.KeyPress, TxtDetalleGravada.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            If VentaAnticipo = True Then
                TxtObservacion.Focus()
            Else
                TxtFocus.Text = "linea"
                TxtFocus.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down in the taxed amount move to the exempt amount and to the observation.
    ''' </summary>
    Private Sub Txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda32.KeyDown, TxtDetalleGravada.KeyDown
        Select Case e.KeyCode
            Case 38
                TxtDetalleExenta.Focus()
            Case 40
                TxtObservacion.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Checks the customer only while CmdGrabar is enabled and captioned "&amp;Grabar". On success
    ''' it shows the name, exempt marker, seller, balance and warnings, and at the end starts a RUC
    ''' query through Ws.
    ''' </summary>
    Private Sub TxtCliente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCliente.Validated
        'funcion para mostrar Nombre del cliente
        Dim ChequeRechazado As Double
        ' The amounts returned by the cheque checks; any nonzero value asks the user whether to
        ' continue.
        Dim chequeNodepositado As Double
        Dim final As String
        Dim numIdentificador As Decimal
        Dim guion As String = "-"
        Dim contarch As Integer
        Dim lencedula As Integer
        Dim lenruc As Integer
        Dim ii As Integer

        If CmdGrabar.Enabled = True Then
            If CmdGrabar.Text = "&Grabar" Then

                ' The code is upper-cased before any lookup, so every query below uses the
                ' upper-case text.
                TxtCliente.Text = TxtCliente.Text.ToUpper

                LblCliente.Text = ""
                ' An empty code or the code "1" is refused with "Debe cargar un Cliente".
                If TxtCliente.Text <> "" And TxtCliente.Text.Trim <> "1" Then

                    ' Tag receives CODCLIENTE for the typed NUMCLIENTE. The value 0 means no
                    ' match: CargarCliente(0) runs and the checks stop.
                    TxtCliente.Tag = sentfuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, CStr(EmpCodigo))
                    If TxtCliente.Tag = 0 Then
                        CargarCliente(0)
                        Exit Sub
                    End If

                    Dim estadocliente As Long
                    estadocliente = sentfuncion.Validar_Tabla("ESTADOCLIENTE", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, CStr(EmpCodigo))
                    ' An ESTADOCLIENTE other than 0 ends in the inactive-customer message.
                    If estadocliente = 0 Then

                        LblCliente.Text = sentfuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, EmpCodigo)
                        Dim EsClienteExento As Long
                        EsClienteExento = sentfuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, CStr(EmpCodigo))
                        ' Label35 is shown and brought to the front only when CLIENTEEXENTO is 1.
                        If EsClienteExento = 1 Then
                            Label35.Visible = True
                            Label35.BringToFront()
                        Else
                            Label35.Visible = False
                            Label35.SendToBack()
                        End If
                        ' Credit limit and due days are stored in form-level fields for use
                        ' outside this handler.
                        LimiteCredito = sentfuncion.Validar_Tabla("LIMCREDITO", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, CStr(EmpCodigo))
                        diasVencimiento = sentfuncion.Validar_Tabla("DIASVENCIMIENTO", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, CStr(EmpCodigo))
                        TxtDirEnvio.Text = sentfuncion.Descripcion_Tabla("DIRENVIO", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, EmpCodigo)
                        ' Mensajecheque sets sino. An answer of "NO" or no answer clears the
                        ' customer and stops.
                        ChequeRechazado = sentfuncion.ChequeRechazado(TxtCliente.Text, CStr(EmpCodigo))
                        If ChequeRechazado <> 0 Then
                            Call Mensajecheque()
                            If sino = "NO" Or sino = "" Then
                                TxtCliente.Text = ""
                                TxtCliente.Focus()
                                Exit Sub
                            End If
                        End If
                        ' Undeposited cheques get the same confirm-or-clear treatment as rejected
                        ' ones.
                        chequeNodepositado = sentfuncion.ChequeNodepositado(TxtCliente.Text, CStr(EmpCodigo))
                        If chequeNodepositado <> 0 Then
                            Call MensajechequeND()
                            If sino = "NO" Or sino = "" Then
                                TxtCliente.Text = ""
                                TxtCliente.Focus()
                                Exit Sub
                            End If
                        End If
                        ' Customer "99999" skips all identity-document and RUC checks.
                        If TxtCliente.Text.Trim <> "99999" Then
                            ruc = ""
                            cedula = ""
                            ruc = sentfuncion.Descripcion_Tabla("RUC", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                            cedula = sentfuncion.Descripcion_Tabla("NUMCEDULA", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                            ' The cedula checks apply only when a cedula exists and
                            ' CODIDENTIFICACION is not 16. The cedula must be at most 20
                            ' characters, numeric, and contain no hyphen.
                            If cedula.Trim <> "" Then
                                numIdentificador = sentfuncion.Descripcion_Tabla("CODIDENTIFICACION", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                                If numIdentificador <> 16 Then
                                    If cedula.Length > 20 Then
                                        MsgBox("La cantidad de digitos ingresados supera al limite")
                                        TxtCliente.Focus()
                                        Exit Sub
                                    Else
                                        If Not IsNumeric(cedula) Then
                                            MsgBox("Nº de C.I. no válido, solo debe ingresar números")
                                            TxtCliente.Focus()
                                            Exit Sub
                                        End If
                                        lencedula = cedula.Trim.Length
                                        For contarch = 0 To lencedula - 1
                                            final = cedula.Substring(contarch, 1)
                                            Dim caracteru As String
                                            caracteru = cedula.Substring(contarch, 1)
                                            If InStr(guion, final, CompareMethod.Text) Then
                                                MsgBox("No debe ingresar guión(-)")
                                                TxtCliente.Focus()
                                                Exit Sub
                                            End If
                                        Next
                                    End If
                                End If
                            End If

                            ' An FCRE voucher is refused for customer number 10000.
                            If TxtTipoComprobante.Text.Trim = "FCRE" And Val(TxtCliente.Text) = 10000 Then
                                Mensaje("No esta permitido una FCRE a un cliente sin nombre")
                                TxtCliente.Focus()
                                Exit Sub
                            End If

                            ' And binds tighter than Or, so this reads as (both empty) or ruc is
                            ' "0" or cedula is "0".
                            If ruc = "" And cedula = "" Or ruc = "0" Or cedula = "0" Then
                                Mensaje("No puede facturar con este Cliente")
                                TxtCliente.Focus()
                                Exit Sub
                            ElseIf ruc <> "" Then
                                Dim u As Integer
                                u = ruc.LastIndexOf("-") + 1
                                If u > 0 Then
                                    Dim uc As String
                                    uc = ruc.Substring(0, ruc.LastIndexOf("-"))
                                    If (ruc.LastIndexOf("-") + 1 < Len(ruc.Trim)) Then
                                        Dim d As String
                                        d = ruc.Substring(ruc.LastIndexOf("-") + 1, 1)
                                        Dim dvinforme As String
                                        dvinforme = sentfuncion.getDV(uc)
                                        If dvinforme <> d Then
                                            MsgBox("El digito verificador ingresado en el Ruc es incorrecto No se puede facturar")
                                            TxtCliente.Focus()
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    MsgBox("El formato ingresado es incorrecto")
                                    TxtCliente.Focus()
                                    Exit Sub
                                End If
                                ' After the loop, caracteru holds the character at position
                                ' lenruc-1. A RUC ending in a hyphen is therefore refused with the
                                ' missing check digit message.
                                lenruc = ruc.Trim.Length
                                Dim caracteru As String
                                For ii = 0 To lenruc - 1
                                    caracteru = ruc.Substring(ii, 1)
                                Next
                                If InStr(guion, caracteru, CompareMethod.Text) Then
                                    MsgBox("Debe ingresar el digito verificador ")
                                    TxtCliente.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If

                        TxtVendedor.Text = ""
                        LblVendedor.Text = ""

                        ' The seller comes from the customer record. ISNULL makes a null
                        ' ESTADOVENDEDOR count as 0, and only 1 blocks the sale through
                        ' CargarCliente(1).
                        TxtVendedor.Tag = sentfuncion.Validar_Tabla("CODVENDEDOR", "CLIENTES", "NUMCLIENTE", TxtCliente.Text, CStr(EmpCodigo))
                        Dim estado As Integer
                        estado = 0
                        estado = sentfuncion.Validar_Tabla("ISNULL(ESTADOVENDEDOR,0)", "VENDEDOR", "CODVENDEDOR", TxtVendedor.Tag, CStr(EmpCodigo))
                        If estado = 1 Then
                            Mensaje("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                            MsgBox("El vendedor asignado a este cliente esta inactivo debe solicitar el cambio de estado")
                            CargarCliente(1)
                            Exit Sub
                        End If

                        'SEGMENTO OBLIGATORIO
                        Dim codrubrocliente As Integer
                        codrubrocliente = 0
                        ' A customer with CODRUBROCLIENTE 0, meaning no segment, cannot continue
                        ' the sale.
                        codrubrocliente = sentfuncion.Validar_Tabla("CODRUBROCLIENTE", "CLIENTES", "CODCLIENTE", TxtCliente.Tag, CStr(EmpCodigo))
                        If codrubrocliente = 0 Then
                            MsgBox("Debe Asignar un Segmento para continuar con la venta")
                            CargarCliente(1)
                            Exit Sub
                        End If


                        ' ActualizaIRP runs for every customer that reaches this point, before any
                        ' payment-mode checks.
                        Principal.sentFunction.ActualizaIRP(CInt(TxtCliente.Tag), CInt(EmpCodigo))


                        ' When ModalidadPago is 1, a missing address or phone only warns and calls
                        ' CargarCliente(1). Unlike the checks above, the handler then carries on.
                        If ModalidadPago = 1 Then

                            'Valida Direccion y telefono de la Ficha del Cliente
                            dirCliente = ""
                            telCliente = ""
                            dirCliente = sentfuncion.Descripcion_Tabla("DIRECCION", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                            telCliente = sentfuncion.Descripcion_Tabla("TELEFONO", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                            If dirCliente = "" Or telCliente = "" Then
                                If dirCliente = "" And telCliente = "" Then
                                    MsgBox("Solicite al Cliente los datos de Dirección y Teléfono")
                                Else
                                    If dirCliente = "" Then
                                        MsgBox("Solicite al Cliente los datos de Dirección")
                                    End If
                                    If telCliente = "" Then
                                        MsgBox("Solicite al Cliente los datos de Telefono")
                                    End If
                                End If
                                CargarCliente(1)
                            End If

                        End If

                        ' Seller number "70" under ModalidadPago 1 resets the whole form through
                        ' Nuevo.
                        TxtVendedor.Text = sentfuncion.Validar_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TxtVendedor.Tag, CStr(EmpCodigo))

                        If TxtVendedor.Text = "70" And ModalidadPago = 1 Then
                            Mensaje("Debe solicitar el cambio de vendedor asignado a este cliente.")
                            Call Nuevo()
                            Exit Sub
                        End If

                        ' A seller code of 0 moves focus to the seller box but does not stop the
                        ' remaining steps.
                        If TxtVendedor.Tag = 0 Then
                            Mensaje("Codigo de vendedor no existe...Verifique!!!")
                            TxtVendedor.Focus()
                        Else
                            TxtVendedor.Text = sentfuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TxtVendedor.Tag, EmpCodigo)
                            LblVendedor.Text = sentfuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TxtVendedor.Text, EmpCodigo)
                        End If

                        'Verificar cuota vencida y días

                        minimafecha = ""
                        'mostrar saldo de ctacte
                        Call Saldocliente()

                        ' minimafecha is cleared before Saldocliente, so a value here comes from
                        ' that call. The result is only a warning: with 45 days between
                        ' minimafecha and the sale date and VencimientoFactura at 30, the message
                        ' appears and the handler goes on.
                        If ModalidadPago = 1 Then

                            If minimafecha <> "" Then
                                Dim dias As Long
                                dias = DateDiff(DateInterval.Day, CDate(minimafecha), CDate(TxtFechaVenta.Text))
                                If dias > VencimientoFactura Then
                                    Mensaje("El cliente tiene facturas pendientes de pago mayores a " & CStr(VencimientoFactura) & " días, necesita autorización para facturar!!!")
                                End If
                            End If

                        End If

                        Dim email As String
                        email = sentfuncion.Descripcion_Tabla("EMAIL", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                        ' A missing email, or the text "NULL", only warns.
                        If email = "" Or email = "NULL" Then
                            MessageBox.Show("Cliente no tiene correo asociado", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        Dim ciudad As String
                        ciudad = sentfuncion.Descripcion_Tabla("CODCIUDADDE", "CLIENTES", "CODCLIENTE", Val(TxtCliente.Tag), EmpCodigo)
                        ' City code "0" or "NULL" only warns.
                        If ciudad = "0" Or ciudad = "NULL" Then
                            MessageBox.Show("Verificar ciudad del cliente", "Atención", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        ' The RUC query receives the customer box, the save button and the popup,
                        ' with a timeout read per company.
                        Dim wsConsulta As New Ws
                        wsConsulta._consultaruc(TxtCliente, CmdGrabar, WinPopup1, Principal.sentFunction.GetTimeoutConsultaRUC(CInt(EmpCodigo)))
                    Else
                        Mensaje("Cliente Inactivo Consulte al Aministrador!!!")
                        TxtCliente.Focus()
                    End If
                Else
                    Mensaje("Debe cargar un Cliente")
                    TxtCliente.Focus()
                End If
            End If
        End If
    End Sub
End Class
End Namespace

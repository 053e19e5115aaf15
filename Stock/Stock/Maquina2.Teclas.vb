' Key filters and validation handlers for a production entry form. Each KeyPress handler accepts
' only characters found in StringCadena or in a local set. Enter moves focus along a fixed chain:
' voucher type, supplier, date, TextBox7, product, then quantity and cost. The '*' key opens
' Buscar_Tabla, whose choice comes back through the shared Campo_clave_tablas, Campo_numero_tablas
' and Campo_descripcion_tablas fields. Validated handlers turn typed codes into keys kept in
' control Tags. TextBox2 must be validated before TextBox3, because TextBox3 relies on the
' codSucursalPertenece it sets, and TextBox9 costs a product's formula from the branch, currency
' and exchange-rate controls.
Namespace Stock
Partial Public Class Maquina2
    Inherits System.Windows.Forms.Form

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' KeyAscii is set to 0 to mark a rejected key, and the last line of the handler then
        ' swallows it; 13 is Enter and 42 is '*'.
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' InStr returns 0 when the typed character is not in StringCadena.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox5.Focus()
            If KeyAscii = 42 Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprabante", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A Campo_clave_tablas of 0 means nothing was picked, so the box keeps its
                ' previous values.
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label4.Text = Campo_descripcion_tablas
                End If
                ' Marking '*' as handled keeps the asterisk out of the text box.
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then Fecha1.Focus()
            If KeyAscii = 42 Then
                ' The extra argument pairs add more supplier columns to the lookup grid, shown
                ' beside the surname.
                Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox5.Tag = Campo_clave_tablas
                    TextBox5.Text = Campo_numero_tablas
                    ' The label is filled by a second query that joins surname and name, rather
                    ' than from Campo_descripcion_tablas, which comes from the APELLIDO column
                    ' alone.
                    Label7.Text = funcion.Descripcion_Tabla("RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "PROVEEDOR", "CODPROVEEDOR", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' The date box takes digits, '/', '*', backspace (Chr 8), Enter and space.
        Dim Cadena As String = "0123456789/*" & Chr(8) & Chr(13) & " "
        If InStr(Cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox7.Focus()
            ' Here '*' opens no lookup; it only shows the date control's current message.
            If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje, WinPopup1)
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox9.Focus()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TxtMoneda1.Focus()
            ' The lookup runs only while the currency box is editable.
            If KeyAscii = 42 And TextBox8.ReadOnly = False Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox8.Tag = Campo_clave_tablas
                    TextBox8.Text = Campo_numero_tablas
                    Label11.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TextBox9.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If TextBox9.Text = "" Then
                    ' Enter on an empty product code ends line entry: focus goes to the save
                    ' button if it is enabled, otherwise to the new-record button.
                    If Me.cmdGrabar.Enabled Then Me.cmdGrabar.Focus() Else Me.cmdNuevo.Focus()
                Else
                    TxtMoneda3.Focus()
                End If
            End If
            If KeyAscii = 42 Then
                ' The lookup lists only products with an active formula (PF.ESTADO = 1), and the
                ' filter string ends in an open company comparison.
                Buscar_Tabla("PRODUCTOS P INNER JOIN PRODUCCIONFORMULA PF ON PF.CODPRODUCTO = P.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "P.CODIGOBARRA", "Buscar Fórmula", "PF.ESTADO = 1 AND P.CODEMPRESA =", "", "", "RTRIM(PF.CODFORMULA)", "Fórmula Nº", "CONVERT(VARCHAR, PF.FECHAFORMULA, 103)", "Fecha", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    ' The product description is read again by key, because the lookup's number
                    ' column here is the bar code.
                    TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Campo_clave_tablas, EmpCodigo)
                End If
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then TxtMoneda4.Focus()
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' Focus returns to the product box before AgregarProductos runs, so the cursor is
            ' ready for the next line once the current one is added.
            TextBox9.Focus()
            AgregarProductos()
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        ' This box takes no typed characters: every key is marked handled, and only Enter and '*'
        ' act, so its value can only come from the lookup.
        If KeyAscii = 13 Then
            TextBox9.Focus()
            e.Handled = True
        ElseIf KeyAscii = 42 Then
            ' Lists other branches holding stock of the product in TextBox14.Tag, leaving out the
            ' TextBox2 branch and any branch that belongs to it, and keeping only rows where
            ' quantity is above 0.
            Buscar_Tabla("PRODUCTOSUCURSAL PS INNER JOIN SUCURSAL S ON S.CODSUCURSAL = PS.CODSUCURSAL", "S.DESSUCURSAL", "S.CODSUCURSAL", "S.NUMSUCURSAL", "Buscar Sucursal", "PS.CODPRODUCTO = " & TextBox14.Tag & " AND PS.CODSUCURSAL <> " & TextBox2.Tag & " AND ISNULL(S.CODSUCURSALPERTENECE, 0) <> " & TextBox2.Tag & " AND PS.CANTIDAD > 0 AND CODEMPRESA = ", "", "", "PS.CANTIDAD", "Cantidad", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' The shared validation resolves the typed branch number into TextBox2.Tag and Label2, and
        ' any message it returns is shown in the popup.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label2, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)

        If TextBox2.Text <> "" Then
            ' codSucursalPertenece is the branch's parent; when none is set, ISNULL yields 0 and
            ' the branch stands for itself (branch 5 with no parent gives 5).
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(TextBox2.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then codSucursalPertenece = CLng(TextBox2.Tag)
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim res As String
        res = funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label4, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo)
        Mensaje(res, WinPopup1)
        ' The printer and next-number lookup runs only for a new record: save enabled, voucher box
        ' editable, and the button not in modify mode.
        If cmdGrabar.Enabled And Not TextBox3.ReadOnly And cmdGrabar.Text <> "&Grabar Mod." Then
            If Not TextBox3.Tag = 0 Then
                nomImpresora = ""
                Try
                    ' DETPC rows are matched on the parent branch, the voucher type and this
                    ' machine's IP, which is appended to the trailing "AND IP".
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        TextBox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        TextBox4.Text = ""
                    End If

                    If TextBox4.Text <> "" Then
                        ' The proposed number is the last used plus one, for example ULTIMO 120
                        ' gives 121; if RANGO2 is 120, the box is cleared because the range is
                        ' used up.
                        TextBox4.Text = Val(TextBox4.Text) + 1
                        If Val(TextBox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then TextBox4.Text = "" 'Cambio para que tome nomas los valores del rango
                    End If
                Catch ex As Exception
                    ' After an exception TextBox4 is empty, so the Finally block also shows the
                    ' no-range message and clears the fields again.
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label4.Text = ""
                    TextBox4.Text = ""
                Finally
                    ' A blank number means no row or an exhausted range, so the voucher type is
                    ' cleared and must be entered again.
                    If TextBox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label4.Text = ""
                        TextBox4.Text = ""
                        TextBox3.Focus()
                    ElseIf nomImpresora = "" Or nomImpresora = "0" Then
                        Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                    Else
                        ' The printer name is checked through PrinterSettings.IsValid; an invalid
                        ' name clears nomImpresora but keeps the proposed number.
                        Dim pd As New System.Drawing.Printing.PrintDocument()
                        pd.PrinterSettings.PrinterName = nomImpresora

                        If Not pd.PrinterSettings.IsValid Then
                            Mensaje("La impresora especificada no es válida", WinPopup1)
                            nomImpresora = ""
                        End If
                        pd.Dispose()
                    End If
                End Try
            Else
                ' With no voucher key, the printer and number are cleared so stale values are not
                ' kept.
                nomImpresora = ""
                TextBox4.Text = ""
            End If
        End If
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox5, Label7, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
        Dim AnoActual As String
        If cmdGrabar.Enabled Then
            ' A date on or before the closing date is blanked and focus goes back to the date.
            If ControlFechaCierre(Fecha1.FechaCadena) = False Then
                Mensaje("Verifique la Fecha ingresada, debe ser mayor a la Fecha de Cierre actual", WinPopup1)
                Fecha1.Text = ""
                Fecha1.Focus()
            Else
                ' The column argument is built so the query returns the server's GETDATE as
                ' dd/mm/yyyy text (style 103), which CDate then parses.
                AnoActual = CDate(funcion.Descripcion_Tabla("''), CONVERT(VARCHAR(10),GETDATE(),103) AS DESCRIPCION ---", "", "", "", EmpCodigo))
                AnoActual = CDate(AnoActual).Year

                ' A year beyond the server's only shows a notice and refocuses; the date itself is
                ' kept.
                If CDate(Fecha1.Text).Year > AnoActual Then
                    MsgBox("El año ingresado es mayor al año del servidor...", MsgBoxStyle.Information, "Validación de Fecha")
                    Fecha1.Focus()
                End If
            End If
        End If

    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label11, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
        If cmdGrabar.Enabled Then
            ' A blank currency falls back to the default one; otherwise the exchange rate and
            ' decimal settings are loaded for the chosen currency.
            If TextBox8.Text.Trim = "" Then
                MonedaPredeterminada()
            Else
                MonedaCotizacion()
                DecimalMoneda()
            End If
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' Costing runs only while the form can save, so browsing an existing record does not
        ' recalculate it.
        If cmdGrabar.Enabled = False Then Exit Sub
        ' no buscamos por el numero de formula porque lo lista en el grid, entonces si es repetido no nos
        ' trae el ultimo numero de formula que es que necesitamos
        If TextBox9.Text <> "" Then
            ' The bar code resolves to an active product key; the extra filter is appended after
            ' EmpCodigo.
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            If Val(TextBox9.Tag) > 0 Then
                'Recupero la fórmula:
                If funcion.Validar_Tabla("CODFORMULA", "PRODUCCIONFORMULA", "ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) > 0 Then
                    ' The document currency is set from the product's own currency, and its rate
                    ' is then loaded so conversions below use it.
                    TextBox8.Tag = funcion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    TextBox8.Text = funcion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(TextBox8.Tag), EmpCodigo)
                    Label11.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Val(TextBox8.Tag), EmpCodigo)
                    MonedaCotizacion()
                    ' rendimiento is the formula's yield, used later to divide the total material
                    ' cost.
                    rendimiento = funcion.Descripcion_Tabla("''), (RENDIMIENTO", "PRODUCCIONFORMULA", "ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    ' The yield becomes the default quantity only when estadoDetalle is 0 and no
                    ' quantity has been entered yet.
                    If estadoDetalle = 0 Then
                        If TxtMoneda3.Text = "" Then TxtMoneda3.TextoSQL(rendimiento)
                    End If

                    Dim dsSentOrdenProduccion As New DataTable
                    TextBox10.Tag = funcion.Validar_Tabla("CODFORMULA", "PRODUCCIONFORMULA", "ESTADO = 1 AND CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    TextBox10.Text = funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    dsSentOrdenProduccion.Rows.Clear()

                    ' The raw materials of the product's formula are loaded for the branch in
                    ' TextBox2.Tag, using the quantity's base-currency value.
                    dsSentOrdenProduccion = sentOrdenProduccion.DsMateriaPrima(Val(TextBox9.Tag), Val(TextBox2.Tag), EmpCodigo, TxtMoneda3.TxtMonedaBase)

                    Dim i As Integer
                    costo = 0 : cantidad = 0 : aux = 0
                    ' The total is the sum of quantity times average cost; a material priced in
                    ' another currency is converted. For example, 2 units at 10 with a product
                    ' rate of 7000 and a document rate of 1 add 2*10*7000/1 = 140000.
                    For i = 0 To dsSentOrdenProduccion.Rows.Count - 1
                        cantidad = dsSentOrdenProduccion.Rows(i).Item("CANTIDAD")
                        TxtMoneda6.TextoSQL(cantidad)
                        TxtMoneda7.TextoSQL(CDec(dsSentOrdenProduccion.Rows(i).Item("COSTOPROMEDIO")))
                        If Val(TextBox8.Tag) <> Val(Val(dsSentOrdenProduccion.Rows(i).Item("CODMONEDA"))) Then
                            'Convierto el costo a la moneda del comprobante...
                            cotizacionProducto = funcion.Moneda_Cotizacion(EmpCodigo, Val(dsSentOrdenProduccion.Rows(i).Item("CODMONEDA")), Fecha1.FechaCadena).Tables("Table").Rows(0).Item("Cotizacion1venta")
                            cotizacionMoneda = TxtMoneda1.Text
                            aux = CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text)
                            costo = costo + (aux * cotizacionProducto / cotizacionMoneda)
                        Else
                            costo = costo + (CDec(TxtMoneda7.Text) * CDec(TxtMoneda6.Text))
                        End If
                    Next
                    dsSentOrdenProduccion.Dispose()

                    ' The unit cost is the total over the yield, rounded to 5 decimals; 140000
                    ' with a yield of 4 gives 35000.
                    TxtMoneda4.Text = Math.Round(costo / rendimiento, 5)
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                    aux = CDec(TxtMoneda3.Text)
                    costo = CDec(TxtMoneda4.Text)
                    ' The line total is the unit cost times the entered quantity.
                    TxtMoneda5.TextoSQL(costo * aux)
                Else
                    ' A product without an active formula goes to AgregarNuevosProductos, a
                    ' message is shown, and focus returns to the product box.
                    AgregarNuevosProductos()
                    Mensaje("El Producto ingresado no tiene fórmula o no existe!", WinPopup1)
                    TextBox9.Focus()
                End If

            End If
        End If
    End Sub


End Class
End Namespace

' Manages the totals, toolbar buttons and keyboard flow of a purchase-return form. MakeTotales
' sums the rows of the detDevolucion table into the currency boxes. The button handlers pass each
' click on to form routines. The key handlers move focus forward on Enter and up or down on the
' arrow keys, and open an MdBuscador lookup on asterisk that fills a box's Tag (key), Text
' (number) and a label (description). The Validated handlers check entered codes through funcion.
' TextBox2 (supplier) and TextBox8 (voucher type) must be set before TextBox7 (purchase), because
' their Tag values are joined into its SQL filters and the box-to-box order enforces this.
Namespace Stock
Partial Public Class DevolucionCompra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Discount split filled by MakeTotales: each row's Descuento goes to descuentogra when the
    ''' row's Iva is above zero and to descuentoexe otherwise; both are reset to zero at the start
    ''' of every call.
    ''' </summary>
    Dim descuentogra, descuentoexe As Decimal

    ''' <summary>
    ''' Recomputes every total from scratch on each call, so it can be rerun after any row is added
    ''' or removed; with an empty detDevolucion all sums stay zero and the boxes show zero.
    ''' </summary>
    Private Sub MakeTotales()

        ' Fixed at 1, so the later branch always takes the net amount as gravada minus IVA.
        Dim aplicariva As Integer = 1
        descuentogra = 0 : descuentoexe = 0

        Dim importefinal, sum_exenta, sum_grabada, sum_imponible, sum_iva, sum_descuento, sum_cantidad, importefinal1 As Decimal
        Dim ii As Integer
        Dim strmonto, strmonto2 As String
        Dim auxhd As Decimal

        Dim intIndice As Integer = detDevolucion.Rows.Count

        ' Loops from 1 to the row count and reads row ii - 1, so it covers zero-based rows 0 to
        ' Count - 1; Count = 0 skips the loop.
        For ii = 1 To intIndice

            auxhd = detDevolucion.Rows(ii - 1).Item("Exenta")
            sum_exenta = sum_exenta + auxhd

            auxhd = detDevolucion.Rows(ii - 1).Item("Gravada")
            sum_grabada = sum_grabada + auxhd

            auxhd = detDevolucion.Rows(ii - 1).Item("Iva")
            sum_iva = sum_iva + auxhd

            ' Example: a row with Gravada 110, Iva 10 and Descuento 5 adds 5 to descuentogra; a
            ' row with Iva 0 and Descuento 3 adds 3 to descuentoexe.
            If detDevolucion.Rows(ii - 1).Item("Iva") > 0 Then
                descuentogra = descuentogra + CDec(detDevolucion.Rows(ii - 1).Item("Descuento"))
            Else
                descuentoexe = descuentoexe + CDec(detDevolucion.Rows(ii - 1).Item("Descuento"))
            End If


            ' The overall discount total is kept separately from the split, so sum_descuento
            ' always equals descuentogra plus descuentoexe.
            auxhd = detDevolucion.Rows(ii - 1).Item("Descuento")
            sum_descuento = sum_descuento + auxhd

            auxhd = detDevolucion.Rows(ii - 1).Item("cantidad")
            sum_cantidad = sum_cantidad + auxhd
            auxhd = 0
        Next

        ' TxtMoneda9 shows the gross subtotal: exenta 50 plus gravada 110 gives 160.
        TxtMoneda10.TextoSQL(sum_descuento)
        TxtMoneda9.TextoSQL(sum_exenta + sum_grabada)
        TxtMoneda7.TextoSQL(sum_exenta)
        TxtMoneda8.TextoSQL(sum_grabada)

        ' IVA is rounded to the currency's decimal count before it is shown or used in the net
        ' amount, so the net value below matches the displayed IVA.
        sum_iva = System.Math.Round(sum_iva, Candecimales)

        If aplicariva = 0 Then
            TxtMoneda11.Text = sum_iva
            importefinal = sum_iva
        Else
            TxtMoneda11.Text = sum_iva
            importefinal = sum_iva
        End If

        TxtMoneda11.TextoSQL(importefinal)

        ' The Tag gets a dot-decimal copy of the IVA: the string form of the decimal has its dots
        ' removed and its commas turned into dots, so with a culture that writes 1.234,56 the Tag
        ' becomes 1234.56.
        Dim strMONTOIVA As String
        strMONTOIVA = sum_iva
        strMONTOIVA = strMONTOIVA.Replace(".", "")
        strMONTOIVA = strMONTOIVA.Replace(",", ".")
        TxtMoneda11.Tag = strMONTOIVA

        ' Net taxed base: gravada 110 minus IVA 10 gives 100, rounded and stored only in
        ' TxtMoneda8.Tag, while the box's text keeps the gross 110 set above.
        If aplicariva = 1 Then
            importefinal1 = sum_grabada - sum_iva
        Else
            importefinal1 = sum_grabada
        End If
        importefinal1 = System.Math.Round(importefinal1, Candecimales)
        strmonto2 = importefinal1

        ' Same dot-decimal conversion as for the IVA Tag.
        strmonto2 = strmonto2.Replace(".", "")
        strmonto2 = strmonto2.Replace(",", ".")
        TxtMoneda8.Tag = strmonto2

        ' Final amount after discounts: exenta 50 plus gravada 110 minus descuento 5 gives 155.
        TxtMoneda12.TextoSQL(sum_exenta + sum_grabada - sum_descuento)

    End Sub
    ''' <summary>
    ''' The toolbar handlers pass each click straight on to the form routine of the same name.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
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

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    ''' <summary>
    ''' Does the same as pressing Enter on TxtMoneda4: txtFocus receives the marker text "linea" and
    ''' the focus, which is the signal for adding the current detail line.
    ''' </summary>
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        ' Any character not found in StringCadena is set to zero and swallowed at the end, so only
        ' the characters listed there can be typed into this box.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then 'tab
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then 'es asterisco *
            ' Opens the branch lookup; a key of "0" means nothing was picked, so the box and label
            ' keep their previous values.
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", " NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox11.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox11.Text = MdBuscador.Campo_numero_tablas
                Label30.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Marks the asterisk as handled so it is not typed into the box.
            e.Handled = True

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then 'tab
            TextBox3.Focus()
        End If
        ' The supplier lookup opens only while TextBox2 is editable; TextBox8_Validated makes it
        ' read-only once a voucher type is set, so the supplier cannot be changed under a chosen
        ' purchase.
        If KeyAscii = 42 And Not TextBox2.ReadOnly Then 'es asterisco *
            MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar PROVEEDOR", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then

                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label19.Text = MdBuscador.Campo_descripcion_tablas

            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then 'tab
            TextBox4.Focus()
        End If
        If KeyAscii = 42 Then 'es asterisco *
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter moves on to the stamp number box; this box has no character filter.
        If KeyAscii = 13 Then
            txtNroTimbrado.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the date moves to the voucher type box of the original purchase.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox8.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        ' Lookup of the voucher type for the original purchase; its key is stored as a number
        ' through Val, because it is joined into the purchase filters.
        If KeyAscii = 42 Then 'es asterisco *
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox8.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label23.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        ' Lookup of purchase invoices of the chosen supplier and voucher type; the Tags of
        ' TextBox2 and TextBox8 are joined into the filter text, so both must already be filled.
        If KeyAscii = 42 Then 'es asterisco *
            MdBuscador.Buscar_Tabla("COMPRAS C INNER JOIN TIPOCOMPROBANTE T ON C.CODCOMPROBANTE = T.CODCOMPROBANTE INNER JOIN PROVEEDOR P ON C.CODPROVEEDOR = P.CODPROVEEDOR", "LTRIM(RTRIM(T.NUMTIPOCOMPRO) + ' ' + RTRIM(C.NUMCOMPRA))", "C.CODCOMPRA", "RTRIM(C.NUMCOMPRA)", "Buscar Compras", "/*C.ESTADO IS NULL AND*/ C.CODPROVEEDOR = " & TextBox2.Tag & " AND C.CODCOMPROBANTE = " & TextBox8.Tag & " AND C.CODEMPRESA = ", "", "", "LTRIM(RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE))", "Proveedor", "CONVERT(VARCHAR(10),C.FECHACOMPRA,103)", "Fecha", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                ' Only the key and number are filled here; the purchase's detail lines are loaded
                ' later in TextBox7_Validated.
                TextBox7.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox7.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Product lookup limited to active products, showing original code and entry date as extra
        ' columns.
        If KeyAscii = 42 Then 'es asterisco *
            MdBuscador.Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If
        ' Enter on an empty product code ends detail entry: the detail inputs are cleared, and
        ' focus goes to Grabar if lines exist, or to Cancelar when the return has no lines.
        If KeyAscii = 13 Then
            If TextBox9.Text = "" Then
                LimpiarDetalle()
                If detDevolucion.Rows.Count = 0 Then
                    cmdCancelar.Focus()
                Else
                    cmdGrabar.Focus()
                End If
            Else
                TxtMoneda3.Focus()
            End If

        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TxtMoneda4.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            ' Enter on the last detail field signals a new line through txtFocus, the same path as
            ' the Volcar2 button.
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Currency lookup; only the key and number are filled, and the currency setup is done in
        ' TextBox6_Validated.
        If KeyAscii = 42 Then 'es asterisco *
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox6.Tag = MdBuscador.Campo_clave_tablas
                TextBox6.Text = MdBuscador.Campo_numero_tablas
            End If
            e.Handled = True
        End If

        ' Enter moves from the currency to TxtMoneda1 and then on to the product code.
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The arrow keys walk the fields in a loop: Up from the branch box wraps around to TxtMoneda4,
    ''' the last detail field.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox3.Focus()

        End Select

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select

    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                txtNroTimbrado.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Up from the date goes to the return number and Down goes to the supplier, so the date sits
    ''' between those two in the arrow order.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select

    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select

    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select

    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select

    End Sub
    Private Sub txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Up from the product code skips the currency fields and goes back to the purchase number.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select

    End Sub
    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda4.Focus()
        End Select

    End Sub
    ''' <summary>
    ''' Down from the last detail field goes on to the branch box, which closes the loop.
    ''' </summary>
    Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select

    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        ' The check result is shown through Mensaje in WinPopup1; the label gets the branch
        ' description.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox11, Label30, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox2, Label19, "CODPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+' '+RTRIM(NOMBRE)", "NUMPROVEEDOR", EmpCodigo), WinPopup1)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        ' tipocomproset is refreshed only while editing (Grabar enabled) and when a voucher type
        ' key is set; TextBox4_Validated reads it for its length check.
        If cmdGrabar.Enabled Then
            If Not TextBox3.Tag = 0 Then
                ' ISNULL turns a missing CODCOMPROBANTESET into 0, so tipocomproset never gets a
                ' null from this query.
                tipocomproset = funcion.Descripcion_Tabla("ISNULL(CODCOMPROBANTESET, 0)", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks the return number only while editing and when it is not empty; in every other case
    ''' the handler exits without checks.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If cmdGrabar.Enabled Then
            If TextBox4.Text <> "" Then
                ' A return number already used by the same supplier and voucher type only shows a
                ' warning; it does not clear the box or stop saving.
                If funcion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCIONCOMPRA", "CODPROVEEDOR = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND NUMDEVOLUCION", TextBox4.Text, EmpCodigo) > 0 Then
                    Mensaje("El número ingresado pertenece a otra devolución", WinPopup1)
                End If
                ' When tipocomproset equals 110 the number must be exactly 13 characters; for
                ' example a 12-character entry shows the alert and sends focus back to the box.
                If tipocomproset = 110 And TextBox4.Text.Length <> 13 Then
                    MsgBox("El numero de Comprobante no tiene la longitud requerida. Ingrese los 13 digitos.!!!", MsgBoxStyle.Critical, "ATENCIÓN")
                    TextBox4.Focus()
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Else
            Exit Sub
        End If
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox8, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        ' Clearing the voucher type also clears the purchase number and unlocks the supplier;
        ' setting it locks the supplier so the purchase filter keeps the same supplier.
        If TextBox8.Text = "" Then
            TextBox7.Text = ""
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Only works while editing; an empty purchase number undoes the link: voucher type cleared
        ' and unlocked, TxtMoneda4 made editable again, and the loaded purchase rows in dtCompra
        ' removed.
        If cmdGrabar.Enabled Then
            If TextBox7.Text = "" Then
                TextBox8.Text = "" : Label23.Text = "" : TextBox8.ReadOnly = False : TxtMoneda4.ReadOnly = False
                dtCompra.Rows.Clear()
                Exit Sub
            End If
            ' Finds the purchase key by number, limited by company, voucher type and supplier; a
            ' result of 0 means no match, so the number is cleared and focus goes back to the box.
            TextBox7.Tag = funcion.Validar_Tabla("CODCOMPRA", "COMPRAS", "NUMCOMPRA", TextBox7.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox8.Tag & " AND CODPROVEEDOR = " & TextBox2.Tag & " ")
            If Val(TextBox7.Tag) = 0 Then
                Mensaje("Factura de Compra no existe", WinPopup1)
                TextBox7.Text = ""
                TextBox7.Focus()
                Exit Sub
            Else
                ' With a valid purchase, the voucher type and TxtMoneda4 are locked so the loaded
                ' lines stay tied to that invoice.
                TextBox8.ReadOnly = True : TxtMoneda4.ReadOnly = True
                ' For a purchase whose MODALIDADPAGO is 1 and whose open balance from SaldoFactura
                ' is zero, the user must confirm; answering No clears the number, resets the key
                ' to 0 and returns focus.
                If funcion.Validar_Tabla("MODALIDADPAGO", "COMPRAS", "CODCOMPRA", TextBox7.Tag, EmpCodigo) = 1 Then
                    If sentDevolucion.SaldoFactura(TextBox7.Tag) = 0 Then
                        If MsgBox("Esta Factura Crédito está cancelada. ¿Desea continuar?", MsgBoxStyle.YesNo, "Devolución") = MsgBoxResult.No Then
                            TextBox7.Text = ""
                            TextBox7.Tag = 0
                            TextBox7.Focus()
                            Exit Sub
                        End If
                    End If
                End If

                ' Detail lines are loaded only when the purchase has at least one product row in
                ' COMPRASDETALLE.
                If funcion.ExecuteScalar("SELECT COUNT(CODPRODUCTO) FROM COMPRASDETALLE WHERE CODCOMPRA = " & TextBox7.Tag & "") > 0 Then
                    CargarDetalleCompra()
                End If
            End If
        End If
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        ' A throwaway label takes the description, because the form shows none for the currency,
        ' and Nothing is passed instead of a popup.
        Dim Label As New Label
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox6, Label, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        ' A key of 0 (no valid currency) falls back to the default currency; otherwise the decimal
        ' count is loaded first and then the exchange rate.
        If TextBox6.Tag = 0 Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub


End Class
End Namespace

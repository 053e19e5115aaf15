' Keyboard and validation handlers for the purchase-order form. Enter moves focus along a fixed
' chain of fields, the Up and Down arrows step between nearby fields, and '*' in a code box opens
' the Buscar_Tabla lookup, whose pick comes back through the shared Campo_clave_tablas,
' Campo_numero_tablas and Campo_descripcion_tablas fields. The Validated handlers turn the typed
' codes into records. The supplier or laboratory box fills its Tag and sets tipoproveedor, and the
' voucher-type box loads the printer name and the next voucher number for this branch and machine.
' The currency box refreshes rates, and the product box checks the detail grid for duplicates
' before working out the line cost with tax, the voucher and currency steps running only while
' cmdGrabar is enabled.
Imports System.Drawing.Printing

Namespace Stock
    Partial Public Class OrdenCompraReposicion
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Enter (13) moves on to TextBox18, and '*' (42) opens the voucher-type lookup when the
        ''' box is editable. A zero key code is swallowed by setting Handled.
        ''' </summary>
        Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If
            If KeyAscii = 42 And TextBox3.ReadOnly = False Then
                ' Only the first five arguments are filled here: table, description column, key
                ' column, number column and window title. The rest stay empty.
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A zero key is taken as "nothing picked", so the box, its Tag and Label20 keep
                ' their earlier values.
                If Campo_clave_tablas <> 0 Then
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                ' Handled is set whether or not a row was picked, so the '*' itself never lands in
                ' the text.
                e.Handled = True
            End If

            If KeyAscii = 0 Then
                e.Handled = True
            End If

        End Sub
        ''' <summary>
        ''' Enter in the Fecha1 date control moves on to the currency box TextBox6.
        ''' </summary>
        Private Sub _KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If

        End Sub
        ''' <summary>
        ''' Enter here moves on to the transport box TextBox7, which keeps the Enter chain TextBox3
        ''' → TextBox18 → TextBox7 → Fecha1 → TextBox6.
        ''' </summary>
        Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If

        End Sub
        Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)

            ' This is the same lookup pattern as TextBox3, against the MONEDA table. The currency
            ' description goes to Label21, and the key goes to Tag, which TextBox9_Validated later
            ' compares with the product's currency.
            If KeyAscii = 42 And TextBox6.ReadOnly = False Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox6.Tag = Campo_clave_tablas
                    TextBox6.Text = Campo_numero_tablas
                    Label21.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            ' Enter continues to TxtMoneda1, the first rate field.
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub
        ''' <summary>
        ''' This handler is bound to TxtMoneda1 despite its name, and Enter jumps straight to the
        ''' product code TextBox9.
        ''' </summary>
        Private Sub txtCotizacion1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' This handler is bound to TxtMoneda2, and Enter also leads to the product code box.
        ''' </summary>
        Private Sub TxtCotizacion2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                TextBox9.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' In the product code box, '*' opens the product lookup only while cmdGrabar is enabled
        ''' rather than depending on ReadOnly. The '*' is swallowed either way.
        ''' </summary>
        Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 42 Then
                If cmdGrabar.Enabled = True Then
                    ' The filter limits the lookup to active products of the company. Two extra
                    ' columns are shown: the original code and the entry date, formatted with SQL
                    ' Server CONVERT style 103 (dd/mm/yyyy).
                    Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                    If Campo_clave_tablas <> 0 Then
                        TextBox9.Tag = Campo_clave_tablas
                        TextBox9.Text = Campo_numero_tablas
                        ' The product description goes into TextBox10 rather than a label.
                        TextBox10.Text = Campo_descripcion_tablas
                    End If
                End If
                e.Handled = True
            End If
            If KeyAscii = 13 Then
                ' Enter skips the description box and goes to the price field TxtMoneda3.
                TxtMoneda3.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub
        Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)

            If KeyAscii = 13 Then
                TxtMoneda3.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)

            If KeyAscii = 13 Then
                TxtMoneda4.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub
        ''' <summary>
        ''' Enter in the last detail field ends the line entry by moving to the hidden-purpose
        ''' txtFocus box.
        ''' </summary>
        Private Sub txtmoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)

            If KeyAscii = 13 Then
                ' The marker text is written before Focus, so it is already in place when
                ' txtFocus's focus events fire.
                txtFocus.Text = "linea"
                txtFocus.Focus()
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            ' Like the other lookups, this one opens only when the box is not read-only.
            If KeyAscii = 42 And TextBox7.ReadOnly = False Then
                Buscar_Tabla("TIPOTRANSPORTE", "DESTRANSPORTE", "CODTRANSPORTE", "NUMTRANSPORTE", "Buscar Transporte", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    ' Unlike the other lookups, no description label is updated here. Only the
                    ' number is stored, trimmed of padding.
                    TextBox7.Tag = Campo_clave_tablas
                    TextBox7.Text = Campo_numero_tablas
                    TextBox7.Text = TextBox7.Text.Trim()
                End If
                e.Handled = True
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub
        ''' <summary>
        ''' TextBox17 is the branch box, the start of the header chain, where Enter goes to the
        ''' supplier box TextBox2.
        ''' </summary>
        Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
            Dim KeyAscii As Short = Asc(e.KeyChar)
            ' Any character not found in StringCadena is turned into 0. That makes the Enter and
            ' '*' checks below fail and the final check swallow the key, so Enter and '*' work
            ' here only if StringCadena holds them.
            If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            If KeyAscii = 42 And TextBox17.ReadOnly = False Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
            If KeyAscii = 0 Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' The Up and Down arrow handlers below step between fields without using Tab order. The
        ''' pairs are not always mirror images; for example, Down from TxtMoneda4 goes back to
        ''' TextBox9, and Up from TextBox18 goes to TextBox9.
        ''' </summary>
        Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda2.Focus()
                Case Keys.Down
                    TxtMoneda3.Focus()
            End Select
        End Sub
        Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox9.Focus()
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
        Private Sub txtmoneda4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda4.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda3.Focus()
                Case Keys.Down
                    TextBox9.Focus()
            End Select
        End Sub
        ''' <summary>
        ''' Up and Down from the supplier box link it between the branch box and the voucher-type
        ''' box.
        ''' </summary>
        Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox17.Focus()
                Case Keys.Down
                    TextBox3.Focus()
            End Select
        End Sub
        Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox2.Focus()
                Case Keys.Down
                    TextBox18.Focus()
            End Select
        End Sub
        Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    Fecha1.Focus()
                Case Keys.Down
                    TxtMoneda1.Focus()
            End Select
        End Sub
        Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox6.Focus()
                Case Keys.Down
                    TextBox9.Focus()
            End Select
        End Sub
        ''' <summary>
        ''' Down from TxtMoneda2 leaves the rate fields for the transport box TextBox7.
        ''' </summary>
        Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda1.Focus()
                Case Keys.Down
                    TextBox7.Focus()
            End Select
        End Sub

        Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox18.Focus()
                Case Keys.Down
                    Fecha1.Focus()
            End Select
        End Sub
        Private Sub _KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox7.Focus()
                Case Keys.Down
                    TextBox6.Focus()
            End Select
        End Sub
        Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TextBox9.Focus()
                Case Keys.Down
                    TextBox7.Focus()
            End Select
        End Sub
        Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
            Select Case e.KeyCode
                Case Keys.Up
                    TxtMoneda1.Focus()
                Case Keys.Down
                    TextBox2.Focus()
            End Select
        End Sub
        ''' <summary>
        ''' An empty supplier box shows a message and takes focus back, and nothing is looked up.
        ''' </summary>
        Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
            If TextBox2.Text.Trim.Length = 0 Then
                Mensaje("Debe ingresar Proveedor o Laboratorio", Nothing)
                TextBox2.Focus()
                Return
            End If
            ' CheckBox2 chooses between the laboratory table and the supplier table. tipoproveedor
            ' records the choice as 1 for laboratory and 0 for supplier, for use elsewhere in the
            ' class.
            If CheckBox2.Checked = True Then
                ' descripcion_rango receives the TextBox and the label itself, and whatever text
                ' it returns is passed straight to Mensaje.
                Mensaje(funcion.descripcion_rango(TextBox2, Label19, "NUMLABORATORIO", "LABORATORIO", "RTRIM(DESLABORATORIO)", EmpCodigo), Nothing)
                ' The text is checked again after descripcion_rango, and the internal
                ' CODLABORATORIO key is fetched into Tag only when a number is still present.
                If TextBox2.Text <> "" Then
                    TextBox2.Tag = funcion.Descripcion_Tabla("CODLABORATORIO", "LABORATORIO", "NUMLABORATORIO", TextBox2.Text, EmpCodigo)
                End If
                tipoproveedor = 1
            Else
                ' Supplier names are shown as "surname, name" with both parts right-trimmed.
                Mensaje(funcion.descripcion_rango(TextBox2, Label19, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo), Nothing)
                If TextBox2.Text <> "" Then
                    TextBox2.Tag = funcion.Descripcion_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox2.Text, EmpCodigo)
                End If
                tipoproveedor = 0
            End If
        End Sub

        Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
            ' The shared validator decides first. Everything below runs only if cmdGrabar is still
            ' enabled afterwards, and only with a non-zero voucher key.
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
            If cmdGrabar.Enabled = True Then
                If TextBox3.Tag <> 0 Then
                    nomImpresora = ""
                    Try
                        ' Each DETPC query filters by branch, voucher type and machine. The clause
                        ' ends with the IP column name, and IpMaquina is passed as the separate
                        ' value argument, the same shape as the single-column calls such as
                        ' Descripcion_Tabla("CODLABORATORIO", "LABORATORIO", "NUMLABORATORIO",
                        ' value, ...).
                        nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        ' ULTIMO is read only if the row exists. With no row, Textbox4 stays empty
                        ' and the Finally block reports that there is no number range.
                        If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece _
                       & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & codSucursalPertenece _
                    & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                        Else
                            Textbox4.Text = ""
                        End If
                        If Not Textbox4.Text = "" Then
                            ' The next number is the last one used plus one. For example, with
                            ' ULTIMO 150 and RANGO2 200, Textbox4 becomes 151.
                            Textbox4.Text = Val(Textbox4.Text) + 1

                            ' A number beyond the upper limit RANGO2 empties the box. For example,
                            ' ULTIMO 200 gives 201, which is greater than 200, so the box is
                            ' cleared and the range message follows.
                            If Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & codSucursalPertenece & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                                Textbox4.Text = ""
                            End If
                        End If
                    Catch
                        ' Any failure in the lookups resets the voucher fields. Because the Catch
                        ' empties Textbox4, the Finally block then also shows the range message
                        ' and returns focus.
                        Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                        nomImpresora = ""
                        TextBox3.Tag = 0
                        TextBox3.Text = ""
                        Label20.Text = ""
                        Textbox4.Text = ""
                    Finally
                        ' Finally runs on both paths, so an empty number always ends in a reset
                        ' and a refocus, whatever the reason it is empty.
                        If Textbox4.Text = "" Then
                            Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                            nomImpresora = ""
                            TextBox3.Tag = 0
                            TextBox3.Text = ""
                            Label20.Text = ""
                            Textbox4.Text = ""
                            TextBox3.Focus()
                        Else
                            ' The printer is checked only when a number was found. A name of "" or
                            ' "0" counts as undefined.
                            If nomImpresora = "" Or nomImpresora = "0" Then
                                Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)

                            Else
                                ' A throwaway PrintDocument is used only to ask the system whether
                                ' the printer name exists. An invalid name clears nomImpresora but
                                ' leaves the voucher and number in place.
                                Dim doc As New PrintDocument
                                doc.PrinterSettings.PrinterName = nomImpresora
                                If Not doc.PrinterSettings.IsValid Then
                                    Mensaje("La impresora especificada no es válida", WinPopup1)
                                    nomImpresora = ""
                                End If
                                doc.Dispose()
                            End If
                        End If
                    End Try

                Else
                    ' A zero voucher key clears both the printer and the number, so values from an
                    ' earlier voucher do not carry over.
                    nomImpresora = ""
                    Textbox4.Text = ""
                End If
            End If
        End Sub

        ''' <summary>
        ''' After the shared validation, an empty currency box falls back to MonedaPredeterminada.
        ''' Otherwise DecimalCotizacion, DecimalMoneda and MonedaCotizacion run in that order.
        ''' </summary>
        Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
            Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox6, Label21, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), WinPopup1)
            If cmdGrabar.Enabled = True Then
                If TextBox6.Text = "" Then
                    MonedaPredeterminada()
                Else
                    DecimalCotizacion()
                    DecimalMoneda()
                    MonedaCotizacion()

                End If

            End If
        End Sub
        ''' <summary>
        ''' An empty product code clears the detail line and sends focus to cmdGrabar, the exit from
        ''' the detail entry.
        ''' </summary>
        Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
            If TextBox9.Text <> "" Then
                ' The company filter is passed with the active-product condition appended to
                ' EmpCodigo. A zero Tag means no active product matched.
                TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
                If Val(TextBox9.Tag) <> 0 Then
                    Dim i As Integer
                    For i = 1 To detOrdenCompra.Rows.Count
                        If EstadoDetalle = 2 And i <> Me.Linea Then
                            If detOrdenCompra.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        ElseIf EstadoDetalle = 0 Then
                            If detOrdenCompra.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    Next
                    dtDatos = sentOrdenCompra.ProductoDatos(TextBox9.Tag)
                    ' Rows(0) is read directly, relying on the non-zero Tag found above.
                    TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                    TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                    TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("PORCENTAJEIVA"))
                    ' TextoSQL is fed the same text just set, so each field's text and TextoSQL
                    ' state start from the product's cost and tax rate.
                    TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                    ' When the product's currency key differs from the order's currency key, the
                    ' cost is converted as cost × product rate ÷ order rate. For example, 10 × 20
                    ' ÷ 1 = 200, and both TxtMoneda4 and TxtMoneda18 end up holding the converted
                    ' cost.
                    If TextBox10.Tag <> TextBox6.Tag Then
                        costo = TxtMoneda18.Text
                        cotiproducto = TxtMoneda15.Text
                        cotizacion = TxtMoneda1.Text
                        TxtMoneda4.TextoSQL((costo * cotiproducto) / cotizacion)
                        TxtMoneda18.Text = CDec(TxtMoneda4.Text)
                        TxtMoneda18.TextoSQL(TxtMoneda4.Text)
                    Else
                        TxtMoneda4.Text = CDec(TxtMoneda18.Text)
                    End If

                    Dim costoT, porcentaje, iva As Decimal

                    ' costoT is read back from TxtMoneda4's text after TextoSQL, so tax is worked
                    ' on the possibly converted cost.
                    costoT = TxtMoneda4.Text
                    porcentaje = TxtMoneda19.Text
                    ' When Candecimales is above 0, the tax part is rounded to 5 places, then the
                    ' total is rounded to Candecimales; for example, 10.555 at 21% gives 2.21655,
                    ' then 12.77155, then 12.77. When it is 0, only the tax part is rounded to a
                    ' whole number, using Math.Round's default to-even mode; for example, 10 at
                    ' 25% gives 2.5, which rounds to 2, so the total is 12.
                    If Candecimales > 0 Then
                        iva = costoT + Math.Round((costoT * porcentaje) / 100, 5)
                        iva = Math.Round(iva, Candecimales)
                    Else
                        iva = costoT + Math.Round((costoT * porcentaje) / 100, Candecimales)
                    End If
                    ' TxtMoneda4 ends holding the cost including tax, while TxtMoneda18 keeps the
                    ' cost without tax.
                    TxtMoneda4.TextoSQL(iva)
                Else
                    Mensaje("El codigo de producto no existe", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                End If
            Else
                limpiarDetalle()
                Me.cmdGrabar.Focus()
            End If
        End Sub
    End Class 'OrdenCompraReposicion
End Namespace

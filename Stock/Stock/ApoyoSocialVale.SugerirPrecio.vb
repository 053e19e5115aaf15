' Handles part of a voucher ("vale") form: it picks a product price from price-list rows, computes
' a VAT-inclusive price, loads an existing vale chosen in a search dialog, validates product and
' seller codes, and moves focus between fields on arrow and Enter keys. Product validation feeds
' verPrecio through TextBox2.Tag, and CargarVale feeds CargarDatosVale through campo_clave_tablas.
' Both pricing routines write into TxtMoneda19, setting its Text and then calling TextoSQL with
' the same value.
Namespace Stock
Partial Public Class ApoyoSocialVale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes up to five passes over the product's price rows, each with a looser match. Pass 1
    ''' needs the list, the currency in TextBox6.Tag and the branch in txtNumSucursal.Tag. Pass 2
    ''' drops the branch. Passes 3 to 5 only end the search and set no price. Setting varCont to 6
    ''' makes later rows in that pass match no Case, and the increment to 7 ends the loop. Example:
    ''' no branch match but a list and currency match gives that row's price on pass 2. An empty
    ''' table or no match leaves PRECIO at 0.
    ''' </summary>
    Public Sub SugerirPrecio(ByVal codigo As Long, ByVal CODIGO_LISTA As Long)
        Dim codLista = CODIGO_LISTA

        Dim x As Integer
        Dim varCont As Integer
        Dim PRECIO As Decimal = 0
        Dim dtsConsulta As DataSet
        Dim codmoneda As Long
        dtsConsulta = sentApoyoSocial.Producto_Precio(codigo, EmpCodigo, SucCodigo)
        detPrecio = dtsConsulta.Tables("Table")

        varCont = 1
        Do While varCont <= 5
            For x = 0 To detPrecio.Rows.Count - 1
                codmoneda = detPrecio.Rows(x)("codmoneda")
                Dim codListaTABLE = CType(detPrecio.Rows(x)("codlista"), Decimal)
                Select Case varCont
                    Case 1

                        If detPrecio.Rows(x)("codlista") = codLista And detPrecio.Rows(x)("codmoneda") = TextBox6.Tag And detPrecio.Rows(x)("CODSUCURSAL") = txtNumSucursal.Tag Then

                            Dim varpre = CStr(detPrecio.Rows(x)("precioventa"))
                            PRECIO = CDec(varpre)
                            varCont = 6
                        End If
                    Case 2

                        If detPrecio.Rows(x)("CODLISTA") = codLista And detPrecio.Rows(x)("codmoneda") = TextBox6.Tag Then

                            Dim varpre = CStr(detPrecio.Rows(x)("precioventa"))
                            PRECIO = CDec(varpre)


                            varCont = 6
                        End If
                    Case 3
                        If detPrecio.Rows(x)("CODLISTA") = codLista And detPrecio.Rows(x)("codmoneda") = TextBox6.Tag Then
                            varCont = 6
                        End If
                    Case 4
                        If detPrecio.Rows(x)("CODLISTA") = codLista And detPrecio.Rows(x)("codmoneda") = TextBox6.Tag Then
                            varCont = 6
                        End If


                    Case 5
                        If detPrecio.Rows(x)("CODLISTA") = codLista Then
                            varCont = 6
                        End If

                End Select
            Next x

            varCont = varCont + 1

        Loop
        ' The found price, or 0, is written even when no pass matched.
        TxtMoneda19.Text = PRECIO
        TxtMoneda19.TextoSQL((CDec(TxtMoneda19.Text)))

    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus to the fields above and below the product code.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub



    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' Runs only for a non-blank code. verPrecio reads TextBox2.Tag as it stands at that point. The
    ''' Tag and description are then reset from the barcode lookup, which returns the product code
    ''' stored in PRODUCTOS.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim() <> "" Then
            Principal.Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox2, Label7, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), Nothing)
            Dim codlista As Long = Principal.funcion.Descripcion_Tabla("CODLISTA", "PRECIO", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODPRODUCTO", TextBox2.Tag, EmpCodigo)
            verPrecio()
            TextBox2.Tag = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox2.Text, EmpCodigo)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox2.Text, EmpCodigo)

        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(sender As Object, e As EventArgs) Handles Fecha1.TextChanged

    End Sub

    ''' <summary>
    ''' Prints the voucher.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Call ImprimirComprobante()

    End Sub

    Private Sub txtNumSucursal_TextChanged(sender As Object, e As EventArgs) Handles txtNumSucursal.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(sender As Object, e As EventArgs) Handles TextBox11.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves focus to Save when it is enabled, otherwise to New. Zeroing KeyAscii marks the
    ''' key handled, so the Enter character is not passed to the text box.
    ''' </summary>
    Private Sub TextBox11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii

            Case 13
                If Me.cmdGrabar.Enabled Then
                    Me.cmdGrabar.Focus()
                Else
                    Me.cmdNuevo.Focus()
                End If
                KeyAscii = 0
        End Select
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Arrow keys are marked handled before focus moves, so the text box does not also act on them.
    ''' </summary>
    Private Sub TextBox11_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox11.KeyDown
        If e.KeyCode = Keys.Up Then
            e.Handled = True
            TextBox9.Focus()
        ElseIf e.KeyCode = Keys.Down Then
            e.Handled = True
            Me.txtNumSucursal.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Binds three money fields to the product's data so their Text takes the row's VAT rate, VAT
    ''' coefficient and sale price. When CALCIVA is 0 the rate is used, otherwise the coefficient.
    ''' Example: price 100 with 21 gives 121, which is then adjusted to 2 places by Ajuste and
    ''' rounded to Candecimales.
    ''' </summary>
    Private Sub verPrecio()
        Dim dtsConsulta As New DataSet
        Dim dtsConsulta1 As New DataSet
        dtsConsulta.Dispose()
        dtsConsulta.Clear()

        dtsConsulta = sentApoyoSocial.Productos_Datos(TextBox2.Tag, EmpCodigo, SucCodigo, 1, 1)
        ' Existing bindings are removed first, because adding a second binding to the same Text
        ' property raises an exception.
        LimpiarDatabindsMoneda()
        TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsConsulta, "Table.PORCENTAJEIVA"))
        TxtMoneda18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsConsulta, "Table.COHEFICIENTEIVA"))
        TxtMoneda19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dtsConsulta, "Table.PRECIOVENTA"))
        Dim Precio = CDec(TxtMoneda19.Text)
        Dim PrecioConIva As Decimal

        Dim iva As Decimal

        If CALCIVA = 0 Then
            iva = CDec(TxtMoneda15.Text)
        Else
            iva = CDec(TxtMoneda18.Text)
        End If

        PrecioConIva = Precio + (Precio * iva / 100)
        PrecioConIva = sentFuncion.Ajuste(PrecioConIva, 2)
        PrecioConIva = Math.Round(PrecioConIva, Candecimales)

        TxtMoneda19.Text = PrecioConIva
        TxtMoneda19.TextoSQL(PrecioConIva)
        ' Unbinding after the computed price is written keeps that price from being replaced by
        ' the bound column value.
        LimpiarDatabindsMoneda()
    End Sub

    ''' <summary>
    ''' campo_clave_tablas is zeroed so that a value still 0 after the search means no vale was
    ''' chosen, and focus returns to TextBox3. Otherwise that value is loaded as the vale code. The
    ''' filter keeps vales of the seller in TextBox12.Tag whose donation expires after the date in
    ''' Fecha1, newest validity first.
    ''' </summary>
    Private Sub CargarVale()

        campo_clave_tablas = 0
        Buscar_Tabla(" VALESUCURSAL v JOIN SUCURSAL s ON v.CODSUCURSAL = s.CODSUCURSAL LEFT OUTER JOIN PRODUCTOS p ON v.CODPRODUCTO = p.CODPRODUCTO JOIN VENDEDOR v2 ON v.CODVENDEDOR = v2.CODVENDEDOR JOIN DONACION D ON v.CODDONACION = D.CODDONACION ", "RTRIM(s.DESSUCURSAL)", "v.CODVALE", "s.NUMSUCURSAL ", "Buscar Vale", _
        "v.CODVENDEDOR = " & TextBox12.Tag & " AND D.FECHAVCTO > '" & Fecha1.FechaCadena & "' --AND p.CODEMPRESA = " & EmpCodigo & vbCrLf & " ORDER BY /*Z.DESZONA DESC,*/ v.INICIOVALIDEZ DESC --", "", "", "(SELECT (RTRIM(p2.APELLIDO) + ' ' + RTRIM(p2.NOMBRE)) FROM dbo.PROVEEDOR p2 WHERE p2.CODPROVEEDOR = D.CODPROVEEDOR)", "Donante", "ISNULL((SELECT RTRIM(p.CODIGOBARRA) + ' ' + RTRIM(p.DESPRODUCTO) FROM dbo.PRODUCTOS p WHERE p.CODPRODUCTO = v.CODPRODUCTO),'')", "Servicio", "v.MONTO", "Monto", "v.MONTOUTILIZADO", "Utilizado", "")
        If campo_clave_tablas = 0 Then
            TextBox3.Focus()

        Else
            CargarDatosVale(campo_clave_tablas)
            Textbox4.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Fills the form from the first row returned for the vale code and leaves everything unchanged
    ''' when there are no rows. Each money field gets TextoSQL after its Text is set. The product
    ''' code box stays read-only when the vale already carries a barcode and is editable when the
    ''' barcode is empty.
    ''' </summary>
    Private Sub CargarDatosVale(ByVal codPedido As Long)
        Dim TblVales As New DataTable("VALES")

        TblVales = sentApoyoSocial.DsRecorrerDescripcionVale(codPedido, EmpCodigo)
        If TblVales.Rows.Count = 0 Then Exit Sub
        TextBox3.Text = "VAL"
        TextBox13.Tag = codPedido
        TextBox2.Tag = TblVales.Rows(0)("CODPRODUCTO")
        TextBox2.Text = TblVales.Rows(0)("CODIGOBARRA")
        Label7.Text = TblVales.Rows(0)("DESPRODUCTO")
        TextBox9.Tag = TblVales.Rows(0)("CODPROVEEDOR")
        TextBox9.Text = TblVales.Rows(0)("NUMPROVEEDOR")
        TextBox5.Text = TblVales.Rows(0)("DESPROVEEDOR")
        TextBox10.Text = TblVales.Rows(0)("DESPROVEEDOR")
        TxtMoneda1.Text = TblVales.Rows(0)("MONTO")
        TxtMoneda5.Text = TblVales.Rows(0)("MONTODISPONIBLE")
        TxtMoneda7.Text = TblVales.Rows(0)("MONTOASIGNADO")
        TxtMoneda8.Text = TblVales.Rows(0)("MONTOUTILIZADO")
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TextBox2.ReadOnly = True
        If TextBox2.Text = "" Then TextBox2.ReadOnly = False

    End Sub


    Private Sub TextBox12_TextChanged(sender As Object, e As EventArgs) Handles TextBox12.TextChanged

    End Sub

    ''' <summary>
    ''' Validates the seller only while Save is enabled. A blank code stops with a message. The code
    ''' is uppercased before the lookup. A Tag of 0 means no matching seller, and Label17 is cleared
    ''' first so no earlier seller name is left showing.
    ''' </summary>
    Private Sub TextBox12_Validated(sender As Object, e As EventArgs) Handles TextBox12.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox12.Text.Trim.Length = 0 Then
                Principal.Mensaje("Debe ingresar el Código de Vendedor")
                Exit Sub
            End If
            TextBox12.Text = TextBox12.Text.ToUpper
            Label17.Text = ""
            TextBox12.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox12.Text, EmpCodigo)
            If TextBox12.Tag = 0 Then
                Principal.Mensaje("Codigo no existe...Verifique!!!")

            Else
                Label17.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox12.Text, EmpCodigo)

            End If
        End If
    End Sub

    Private Sub Textbox4_TextChanged(sender As Object, e As EventArgs) Handles Textbox4.TextChanged

    End Sub

End Class
End Namespace

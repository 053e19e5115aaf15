' Holds the Expedicion form's button, mouse and keyboard handlers, plus a price suggestion
' routine. Toolbar clicks forward straight to the form's record operations. KeyPress handlers move
' focus from field to field on Enter and open Buscar_Tabla lookups on '*'. The chosen row comes
' back through the shared Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas
' values. cmdGrabar.Enabled acts as the edit-mode flag: grid clicks and scrolls load a line or
' refocus the product box only while it is true. SugerirPrecio picks one price row by a fixed
' seven-step priority and leaves the result in txtPrecio and RetornarPrioridad.
Namespace Stock
Partial Public Class Expedicion
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the suggested price by parsing txtPrecio.Text, so the text box is both the working
    ''' buffer and the result. CodPrioridad is matched only in steps 1 and 2; the other steps ignore
    ''' it.
    ''' </summary>
    Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As Long, ByVal CodPrioridad As Long) As Decimal

        detPrecio = sentExpedicion.ProductoPrecio(CodProducto, EmpCodigo, CodSucursal)
        ' buscamos por orden de prioridad del precio, si tiene un precio del  tipo de cliente 
        RetornarPrioridad = 0


        ' With no price rows the inner loop never runs, so this zero is what gets returned and
        ' RetornarPrioridad stays 0.
        If detPrecio.Rows.Count = 0 Then
            txtPrecio.TextoSQL(0)
        End If

        Dim I As Integer, indicePrioridad As Integer
        ' Each pass tries one rule over all rows, from most to least specific. On a match the code
        ' sets indicePrioridad to 7 and exits the row loop, so the outer Next steps past 7 and
        ' ends the search.
        For indicePrioridad = 1 To 7

            'datagrid de precio
            For I = 0 To detPrecio.Rows.Count - 1

                ' These two calls run for every row before its rule is tested, not just for the
                ' matching one.
                DecimalPrecio(detPrecio.Rows(I)("CODMONEDA")) 'VERIFICA si tiene decimales en la moneda
                CotizacionMonedaPrecio(detPrecio.Rows(I)("CODMONEDA"))
                ' Reset on each row, so if no row matches, the value stays 0; a match keeps its
                ' value because Exit For leaves the loop right after.
                RetornarPrioridad = 0
                Select Case indicePrioridad
                    Case 1    'variable dolar
                        ' This is the exact match: the client type in TextBox11, the document
                        ' currency in TextBox6.Tag and the requested priority. The stored price is
                        ' taken as is, with no conversion or rounding.
                        If detPrecio.Rows(I)("CODTIPOCLIENTE") = Val(TextBox11.Text) And detPrecio.Rows(I)("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(I)("CODPRIORIDAD") = CodPrioridad Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(I)("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(I)("CODPRIORIDAD")
                            indicePrioridad = 7
                            Exit For
                        End If
                    Case 2    'guaranis
                        If detPrecio.Rows(I)("CODTIPOCLIENTE") = Val(TextBox11.Text) And detPrecio.Rows(I)("CODPRIORIDAD") = CodPrioridad Then
                            ' Converted prices are PRECIOVENTA × TxtMoneda24 ÷ TxtMoneda1, rounded
                            ' to canDecimales. For example, 10 × 7000 ÷ 1 with 0 decimals gives
                            ' 70000.
                            txtPrecio.TextoSQL(Math.Round(CDec(detPrecio.Rows(I)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(I)("CODPRIORIDAD")
                            'se redondea los decimales de moneda 
                            indicePrioridad = 7
                            Exit For
                        End If
                    Case 3     'variable dolar tipo de cliente 1
                        ' Same client type and document currency, but any priority; the price is
                        ' again used unconverted because it is already in the document currency.
                        If detPrecio.Rows(I)("CODTIPOCLIENTE") = Val(TextBox11.Text) And detPrecio.Rows(I)("CODMONEDA") = TextBox6.Tag Then
                            txtPrecio.TextoSQL(CDec(detPrecio.Rows(I)("PRECIOVENTA")))
                            RetornarPrioridad = detPrecio.Rows(I)("CODPRIORIDAD")
                            indicePrioridad = 7
                            Exit For
                        End If

                    Case 4    ' variable reales
                        ' Rows in the currency held in TextBox15.Tag are converted; step 5 does
                        ' the same for TextBox16.Tag.
                        If detPrecio.Rows(I)("CODTIPOCLIENTE") = Val(TextBox11.Text) And detPrecio.Rows(I)("CODMONEDA") = TextBox15.Tag Then
                            txtPrecio.TextoSQL(Math.Round(CDec(detPrecio.Rows(I)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(I)("CODPRIORIDAD")
                            indicePrioridad = 7
                            Exit For
                        End If
                    Case 5    ' variable reales
                        If detPrecio.Rows(I)("CODTIPOCLIENTE") = Val(TextBox11.Text) And detPrecio.Rows(I)("CODMONEDA") = TextBox16.Tag Then
                            txtPrecio.TextoSQL(Math.Round(CDec(detPrecio.Rows(I)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(I)("CODPRIORIDAD")
                            indicePrioridad = 7
                            Exit For
                        End If

                    Case 6    ' en guaranie pero del tipo de cliente
                        ' Any currency, as long as the client type matches; the row is converted.
                        If detPrecio.Rows(I)("CODTIPOCLIENTE") = Val(TextBox11.Text) Then
                            txtPrecio.TextoSQL(Math.Round(CDec(detPrecio.Rows(I)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text), canDecimales))
                            RetornarPrioridad = detPrecio.Rows(I)("CODPRIORIDAD")
                            indicePrioridad = 7
                            Exit For
                        End If
                    Case 7    ' en cualquier moneda
                        ' This last fallback has no condition and no Exit For, so every row
                        ' overwrites the price and the last row in detPrecio wins, along with its
                        ' priority.
                        txtPrecio.TextoSQL(Math.Round(CDec(detPrecio.Rows(I)("PRECIOVENTA")) * CDec(TxtMoneda24.Text) / CDec(TxtMoneda1.Text), canDecimales))
                        RetornarPrioridad = detPrecio.Rows(I)("CODPRIORIDAD")
                End Select
            Next
        Next
        Return txtPrecio.Text

    End Function
    ''' <summary>
    ''' Before 06:00 the date defaults to the previous day. For example, at 05:30 it shows
    ''' yesterday's date, and at 06:00 or later it shows today's. Today's date is written first so
    ''' that FechaDate can parse it before one day is subtracted.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        'cargamos el dia anterior si la hora actual es menor a 6 am
        If CDate(Now.ToLongTimeString) < CDate("06:00:00") Then
            Fecha1.Text = Now.ToShortDateString
            Fecha1.Text = Fecha1.FechaDate.AddDays(-1)
        Else
            Fecha1.Text = Now.ToShortDateString
        End If
        Nuevo()
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click
        Imprimir()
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
    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        ' Scrolling the grid returns focus to the product code box while editing, otherwise to the
        ' New button.
        If cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()
        End If
    End Sub
    Private Sub TxtMoneda27_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Marks every keystroke as handled, so the attached box ignores typing. It has no Handles
        ' clause, so it runs only if attached with AddHandler.
        e.Handled = True
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' Outside edit mode, a grid click does not load a line.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            ' HitTest turns the click position into a grid row. The first column of that row
            ' becomes linea, which CargarLinea then loads into the entry fields.
            Dim grilla As DataGrid = sender, tablaBase As DataGrid.HitTestInfo = grilla.HitTest(e.X, e.Y)

            linea = dgDetalle.Item(tablaBase.Row, 0)
            dgDetalle.Select(tablaBase.Row)
            CargarLinea()
        Catch
        Finally
            TextBox9.Focus()
        End Try
    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        ' Volcar1 and Volcar2 sit in the same place and swap visibility on hover; Borrar1/Borrar2
        ' below follow the same pattern.
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.MouseLeave
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim Key As Short = Asc(e.KeyChar), strCadena As Object
        ' Whitelist of accepted characters: letters with Spanish accents, a few symbols, digits,
        ' Backspace, Enter, space and '*'. '*' has to be listed, or it would be blanked before the
        ' lookup test.
        strCadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & Chr(42)
        ' InStr returns 0 when the character is not found, and that equals False, so any character
        ' outside the list becomes 0 and is suppressed by the last line.
        If InStr(strCadena, Chr(Key)) = False Then Key = Nothing
        If Key = 13 Then TextBox3.Focus()
        If Key = 42 Then
            ' Buscar_Tabla reports its choice through the shared Campo_* values. A key of "0"
            ' means nothing was picked, so the fields are left unchanged.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                ' Tag keeps the internal key and Text the visible number; other code reads the
                ' Tag, as TextBox9's lookup does through TextBox17.
                TextBox17.Tag = Val(Campo_clave_tablas)
                TextBox17.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            ' Handled stops the '*' from being typed into the box after the lookup.
            e.Handled = True
        End If
        If Key = Nothing Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox2.Focus()
        If Key = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Val(Campo_clave_tablas)
                TextBox3.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = Nothing Then e.Handled = True
    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        ' Enter skips straight to the client box, and TextBox3's Enter also jumps there, so the
        ' Enter chain bypasses Fecha1 while the arrow-key chain includes it.
        If Key = 13 Then TextBox2.Focus()
        If Key = 42 Then
            Mensaje(Fecha1.Mensaje, WinPopup1)
            e.Handled = True
        End If
        If Key = Nothing Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        ' Filters against the shared StringCadena; '+' and '*' must be in it to reach the branches
        ' below.
        If InStr(StringCadena, Chr(Key)) = False Then Key = Nothing
        If Key = 13 Then TextBox7.Focus()
        ' '+' opens a quick client entry dialog for the current branch. On OK, the new client's
        ' number and name fill the box; on cancel, the client is cleared and Tag is set to 0.
        If Key = 43 Then
            Mensaje("Ingrese datos del Nuevo Cliente", WinPopup1) 'ingresar cliente rapido si se presiona signo +
            Dim CliRap As New ClienteRapido
            CliRap.codSucursal = TextBox17.Tag
            CliRap.win = WinPopup1
            If CliRap.ShowDialog() = Windows.Forms.DialogResult.OK Then
                TextBox2.Text = CliRap.TextBox1.Text
                Label19.Text = CliRap.TextBox3.Text & " " & CliRap.TextBox2.Text
            Else
                TextBox2.Tag = 0
                TextBox2.Text = ""
                Label19.Text = ""
            End If
            CliRap.Dispose()
            Me.Enabled = True
            TextBox2.Focus()
            ' Runs the Validated handler directly on the dialog's result instead of waiting for
            ' focus to leave the box.
            TextBox2_Validated(sender, e)
            ' Clears the key so the final line swallows the '+' instead of typing it.
            Key = Nothing
        End If

        If Key = 42 Then
            ' Client lookup that also shows the RUC and cédula columns so the user can search by
            ' them.
            Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Val(Campo_clave_tablas)
                TextBox2.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = Nothing Then e.Handled = True
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox18.Focus()
        If Key = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(Campo_clave_tablas)
                TextBox7.Text = Campo_numero_tablas
                Label29.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = Nothing Then e.Handled = True
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox5.Focus()
        If Key = Nothing Then e.Handled = True
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 42 Then ' 42 Es el * ASCII
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox6.Tag = Val(Campo_clave_tablas)
                TextBox6.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If Key = 13 Then TxtMoneda1.Focus()
        If Key = Nothing Then e.Handled = True
    End Sub
    Private Sub txtCotizacion1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TxtMoneda17.Focus()
        If Key = Nothing Then e.Handled = True

    End Sub

    Private Sub TxtMoneda17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda17.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TextBox9.Focus()
        If Key = Nothing Then e.Handled = True
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Key As Short = Asc(e.KeyChar), lngCodigoSucursal As Long

        If Key = 42 Then
            ' Converts the branch number shown in TextBox17 into its internal code, which then
            ' filters products by branch stock.
            lngCodigoSucursal = funcion.Validar_Tabla_Sin_Empresa("CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox17.Text)

            ' Branch codes 1 and 3 list only families 1, 2 and 12. Every other branch gets the
            ' complementary filter, so each product family appears only for one group of branches.
            If lngCodigoSucursal = 1 Or lngCodigoSucursal = 3 Then
                'se seleccionan solo los combustibles
                Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA INNER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", " PS.CODSUCURSAL = " & lngCodigoSucursal & "  AND  P.PRODUCTOACTIVO = 1 AND (P.CODFAMILIA = 1 /*COMBUSTIBLES */ OR P.CODFAMILIA = 2 /* LUBRICANTES */ OR P.CODFAMILIA = 12 /* VARIOS ESTACION */)  AND P.CODEMPRESA = ", "", "", "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO AND PR.FECGRA = (SELECT MAX(FECGRA) FROM PRECIO PREC WHERE PREC.CODPRODUCTO = PR.CODPRODUCTO)), '0')))", "Precio", "PS.CANTIDAD", "EXISTENCIA", "", "", "", "", "")
            Else
                Buscar_Tabla("PRODUCTOS P INNER JOIN IVA I ON P.CODIVA = I.CODIVA INNER JOIN PRODUCTOSUCURSAL PS ON P.CODPRODUCTO = PS.CODPRODUCTO", "P.DESPRODUCTO", "P.CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PS.CODSUCURSAL = " & lngCodigoSucursal & " AND P.PRODUCTOACTIVO = 1 AND (P.CODFAMILIA <> 1 /*COMBUSTIBLES */ AND P.CODFAMILIA <> 2 /* LUBRICANTES */ AND P.CODFAMILIA <> 12 /* VARIOS ESTACION */)  AND P.CODEMPRESA = ", "", "", "LTRIM(RTRIM(ISNULL((SELECT STR(MAX(PR.PRECIOVENTA) * I.COHEFICIENTE, 10, 0) FROM PRECIO PR WHERE PR.CODPRODUCTO = P.CODPRODUCTO AND PR.FECGRA = (SELECT MAX(FECGRA) FROM PRECIO PREC WHERE PREC.CODPRODUCTO = PR.CODPRODUCTO)), '0')))", "Precio", "PS.CANTIDAD", "EXISTENCIA", "", "", "", "", "")
            End If

            If Campo_clave_tablas <> 0 Then
                ' Unlike the other lookups, the key goes into Tag as the raw string without Val.
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If
        If Key = 13 Then
            ' Enter on an empty product code ends line entry: the detail fields are cleared, and
            ' focus goes to Cancel if the document has no lines, otherwise to Save.
            If TextBox9.Text = "" Then  'acepta opcionalmente sin producto
                limpiarDetalle()
                If detExpedicion.Rows.Count = 0 Then cmdCancelar.Focus() Else cmdGrabar.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If
        If Key = Nothing Then e.Handled = True


    End Sub
    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TxtMoneda4.Focus()
        If Key = Nothing Then e.Handled = True

    End Sub
    Private Sub txtmoneda4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then If TxtMoneda4.ReadOnly Then TxtMoneda5.Focus() Else TxtMoneda5.Focus()
        If Key = Nothing Then e.Handled = True

    End Sub

    Private Sub txtmoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda5.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TxtMoneda6.Focus()
        If Key = Nothing Then e.Handled = True

    End Sub

    Private Sub txtmoneda10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then TxtMoneda11.Focus()
        If Key = Nothing Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = 13 Then
        End If
        If Key = Nothing Then e.Handled = True
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        ' Arrow keys walk a fixed field order: TxtMoneda5, TextBox17, TextBox3, Fecha1, TextBox2,
        ' TextBox7, TextBox18. Each KeyDown handler sends Up to the previous field and Down to the
        ' next.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda5.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox17.Focus()
            Case System.Windows.Forms.Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha1.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
            Case System.Windows.Forms.Keys.Down
                TextBox18.Focus()
        End Select

    End Sub

End Class
End Namespace

Imports MetroFramework
Imports System.Data.SqlClient
Imports MetroFramework.Forms
Imports Funcion
Imports sentMantenimientoPrecio
Imports sentVentasPunto
Imports BD.Datos
Imports sentProducto
Imports sentColor
Imports sentTalle
Imports sentCuenta_Bancaria
Imports SentCuentasCaja
Imports System.Deployment.Application
Imports SentPc


Namespace stock
Partial Public Class Devolucion
    Inherits System.Windows.Forms.Form

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim codigo As Long
        Dim fila As Integer
        Dim final As Long
        If TextBox9.Text <> "" Then
            codigo = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PRODUCTOACTIVO = 1")
            If codigo <> 0 Then
                If EstadoDetalle = 0 Then TxtMoneda3.Text = 1
                If sentFuncion.Validar_Tabla("OTROS", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox3.Text, EmpCodigo) = 0 Then
                    cantidadLineas = 11
                Else
                    cantidadLineas = 45
                End If

                verificarCantidadMadre()

                If detVentas2.Rows.Count >= cantidadLineas Then
                    Dim mensaje As String
                    mensaje = "HA LLEGADO AL LIMITE DE LINEAS, GRABE ESTE COMPROBANTE !!"
                    MsgBox(mensaje, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Mensaje")
                    final = detVentas2.Rows.Count
                    detVentas2.Rows(final - 1).Delete()
                    TextBox9.Text = ""
                    TextBox9.Focus()
                    Exit Sub

                End If

                For fila = 1 To detDevolucion.Rows.Count
                    If (EstadoDetalle = 2) And (fila <> Me.Linea) Then
                        If detDevolucion.Rows(fila - 1).Item("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Me.Linea = fila
                            Dim cant, cant2 As Decimal
                            cant = detDevolucion.Rows(fila - 1).Item("Cantidad")
                            cant2 = TxtMoneda3.Text
                            TxtMoneda3.Text = cant + cant2
                            Exit For
                        End If
                    ElseIf EstadoDetalle = 0 Then
                        If detDevolucion.Rows(fila - 1).Item("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Me.Linea = fila
                            Dim cant, cant2 As Decimal
                            cant = detDevolucion.Rows(fila - 1).Item("Cantidad")
                            cant2 = TxtMoneda3.Text
                            TxtMoneda3.Text = cant + cant2
                            Exit For
                        End If
                    End If
                Next


                Dim dsDatos As New DataSet
                TextBox9.Tag = codigo
                dsDatos.Dispose()
                dsDatos.Clear()
                dsDatos = sentDevolucion.Productos_Datos(codigo, EmpCodigo)

                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatos, "Table.DESPRODUCTO"))
                TxtMoneda4.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatos, "Table.ULTIMOCOSTO"))
                TextBox10.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsDatos, "Table.CODMONEDA"))
                TxtMoneda18.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatos, "Table.ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatos, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatos, "Table.COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatos, "Table.PORCENTAJEDESCUENTO"))
                TxtMoneda27.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatos, "Table.COSTOPROMEDIO"))
                'MODIFICACIONES PARA VALORES PROMEDIO == 
                DecimalCotizacionProducto()
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda27.TextoSQL(TxtMoneda27.Text)
                'Actualizar Precio Venta Cotizacion
                SugerirPrecio(codigo)
                precioventalista = TxtMoneda4.Text
                Me.codmoneda = TextBox6.Tag
                CotizacionMonedaProducto()

                Dim cantcompra As Decimal
                cantcompra = TxtMoneda4.Text + TxtMoneda4.Text * TxtMoneda19.Text / 100
                cantcompra = Math.Round(cantcompra, candecimales)
                TxtMoneda4.TextoSQL(cantcompra)

                'VALIDACION NUEVA 

                Dim j As Integer, numdevuelta As Decimal
                canventa = 0
                prebruventa = 0
                prenetventa = 0
                prelisventa = 0
                cosventa = 0
                ivaventa = 0
                descventa = 0
                porcomiventa = 0
                cosproventa = 0
                encontro = 0
                For j = 1 To detVentas.Rows.Count
                    If codigo = detVentas.Rows(j - 1).Item("codproducto") Then
                        encontro = 1
                        canventa = detVentas.Rows(j - 1).Item("cantidad")
                        dr = sentDevolucion.cantidad_devuelta(existeVenta, TextBox9.Tag)
                        Do While dr.Read
                            numdevuelta = dr.Item("cantidaddevuelta")
                        Loop
                        dr.Close()
                        canventa = canventa - numdevuelta
                        prebruventa = detVentas.Rows(j - 1).Item("precioventabruto")
                        prenetventa = detVentas.Rows(j - 1).Item("precioventaneto")
                        prelisventa = detVentas.Rows(j - 1).Item("precioventalista")
                        cosventa = detVentas.Rows(j - 1).Item("ultimocosto")
                        ivaventa = detVentas.Rows(j - 1).Item("poriva")
                        descventa = detVentas.Rows(j - 1).Item("pordesc")
                        porcomiventa = detVentas.Rows(j - 1).Item("precioventalista")
                        cosproventa = detVentas.Rows(j - 1).Item("costopromedio")
                        Exit For
                    End If
                Next
                If encontro = 1 Then
                    If canventa > 0 Then
                        TxtMoneda3.Text = canventa
                        TxtMoneda4.Text = prebruventa
                        If ivaventa = 0 Then
                            TxtMoneda5.Text = prebruventa * canventa
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.Text = prebruventa * canventa
                        End If
                        TxtMoneda17.Text = descventa
                        TxtMoneda18.Text = cosventa
                        TxtMoneda19.Text = ivaventa
                        TxtMoneda21.Text = descventa
                        TxtMoneda27.Text = cosproventa

                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                        TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                        TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                        TxtMoneda27.TextoSQL(TxtMoneda27.Text)

                    Else
                        Mensaje("Este producto ya fue completamente devuelto")
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                Else
                    If detVentas.Rows.Count = 0 Then
                        Me.codmoneda = TextBox6.Tag
                        CotizacionMonedaProducto()
                        If TextBox10.Tag <> TextBox6.Tag Then
                            Dim precioventa, cotizacion, cotizacionnew, precio As Decimal
                            precioventa = TxtMoneda4.Text
                            cotizacion = TxtMoneda15.Text
                            cotizacionnew = TxtMoneda1.Text
                            precio = 0
                            precio = precioventa * cotizacion
                            precio = precio / cotizacionnew

                        End If
                    Else
                        Mensaje("Este producto no se encuentra en la venta especificada...!")
                        LimpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub

                    End If
                End If


                If encontro = 1 Then
                    If TxtMoneda3.Text.Length = 0 Then
                        Dim esunomas As Decimal = 1
                        TxtMoneda3.Text = esunomas
                        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                    End If
                    Dim canpara As Decimal
                    canpara = TxtMoneda3.Text
                    If canpara > canventa Then
                        Mensaje("La cantidad ingresada es mayor al saldo")
                        TxtMoneda3.Focus()
                    End If


                End If

                'Fin de Validacion nueva

                If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
                Dim canto, preto As Decimal
                canto = TxtMoneda3.Text
                preto = TxtMoneda4.Text
                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoText(canto * preto)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda6.TextoText(canto * preto)
                    TxtMoneda5.Text = 0
                End If

            Else
                Mensaje("El codigo de producto no existe")
                LimpiarDetalle()
                TextBox9.Focus()
            End If
        Else
            LimpiarDetalle()
            cmdGrabar.Focus()
        End If


    End Sub


    Sub verificarCantidadMadre()
        con = 0
        ban = 0

        numtalle = ""

        madre = sentFuncion.Descripcion_Tabla("CODIGOORIGINAL", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

        If madre <> "" Then
            numtalle = sentFuncion.Descripcion_Tabla("NUMTALLE", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo)
            If numtalle <> "0" Then madre = madre & "-" & numtalle
        Else

            madre = TextBox9.Text

        End If

        If detDevolucion.Rows.Count = 0 Then
            detVentas2 = New DataTable("detVentas2")
            Dim dtDatos6 As DataColumn = New DataColumn("Codigo", GetType(System.String))
            detVentas2.Columns.Add(dtDatos6)
        End If

        If detDevolucion.Rows.Count >= 0 Then
            For m = 1 To detVentas2.Rows.Count
                madretabla = detVentas2.Rows(m - 1).Item("Codigo")
                If madretabla = madre Then
                    ban = 1
                    Exit For
                End If
            Next m

            If ban = 0 Then
                If detVentas2.Rows.Count <= cantidadLineas Then
                    Dim NuevaRow As DataRow
                    Dim d As Integer
                    d = detVentas2.Rows.Count + 1
                    NuevaRow = detVentas2.NewRow
                    detVentas2.Rows.Add(NuevaRow)
                    detVentas2.Rows(d - 1)("Codigo") = madre
                End If
            End If
        End If
    End Sub

    Private Sub txtmoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
        Dim canto, preto As Decimal
        canto = TxtMoneda3.Text
        preto = TxtMoneda4.Text
        If TxtMoneda19.Text = 0 Then
            TxtMoneda5.TextoText(canto * preto)
            TxtMoneda6.Text = 0
        Else
            TxtMoneda6.TextoText(canto * preto)
            TxtMoneda5.Text = 0
        End If
    End Sub


    Private Sub txtmoneda10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = System.Windows.Forms.Keys.Enter Then
            TxtMoneda11.Focus()

        End If
        If Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda10.Validated
        MakeTotales()
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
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
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox8.Focus()
            End If
            If IsDate(TextBox5.Text) = True Then
                TextBox5.Text = CDate(TextBox5.Text)
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Compra.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda1.Text = rbCotizacion1Venta.Tag
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Compra.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled Then
            TxtMoneda2.Text = rbCotizacion2Venta.Tag
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub DehabilitarPaneles()
        GroupBox1.Enabled = False
        GroupBox3.Enabled = False
        Panel2.Enabled = False
    End Sub

    Private Sub HabilitarPaneles()
        GroupBox1.Enabled = True
        GroupBox3.Enabled = True
        Panel2.Enabled = True
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = System.Windows.Forms.Keys.Enter Then
            If TextBox6.Text = "" Then
                TextBox6.Focus()
            Else
                TextBox9.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub


    Private Sub TxtMoneda5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox8, Label23, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo))
        If TextBox8.Text = "" Then
            TextBox7.Text = ""
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub


    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = System.Windows.Forms.Keys.Enter Then
            TextBox7.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")

            If Campo_clave_tablas = 0 Then
                TextBox8.Tag = 0
                TextBox8.Text = ""
                Label23.Text = ""
            Else
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
                Label23.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True

        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim compro As Long
        If cmdGrabar.Enabled = False Then
            Exit Sub
        End If
        If TextBox7.Text = "" Then
            TextBox8.ReadOnly = False
            GroupBox2.Enabled = True
        Else
            compro = TextBox8.Tag
            existeVenta = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox7.Text, EmpCodigo & " AND CODCOMPROBANTE = " & compro & " ")
            If existeVenta = 0 Then
                Mensaje("Comprobante de Ventas no Existe")
                TextBox7.Text = ""
                TextBox7.Focus()
            Else
                If sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", existeVenta, EmpCodigo) = TextBox2.Tag Then
                    CargarDetalleVenta()
                    TextBox13.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENTAS", "CODVENTA", existeVenta, EmpCodigo)
                    TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                    Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)


                    TextBox8.ReadOnly = True
                    TxtMoneda4.ReadOnly = True
                Else
                    Mensaje("La Factura Nº " & TextBox7.Text.Trim & " no pertenece al cliente " & Label19.Text.Trim & "!")
                    TextBox7.Text = ""
                    TextBox7.Focus()
                End If
            End If
        End If
    End Sub

End Class
End Namespace

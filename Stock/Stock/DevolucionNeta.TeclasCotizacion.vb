Option Compare Text
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing

Namespace stock
Partial Public Class DevolucionNeta
    Inherits System.Windows.Forms.Form

    Private Sub txtmoneda4_Validated(sender As Object, e As System.EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text.Length = 0 Then TxtMoneda3.Text = CStr(0)
        If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = CStr(0)
        Dim Cant1 As Decimal = CDec(TxtMoneda3.Text)
        Dim Precio1 As Decimal = CDec(TxtMoneda4.Text)

        Dim PNeto As Decimal = 0
        If porcen > 0 Then
            PNeto = Precio1 - Math.Round(Precio1 * porcen / 100)
        Else
            PNeto = Precio1
        End If

        If PNeto > ultimoPrecio And ultimoPrecio > 0 Then
            Mensaje("No puede ingresar un precio mayor a la venta")
            TextBox9.Focus()
        Else

            If CDbl(TxtMoneda19.Text) = 0 Then
                TxtMoneda5.TextoText(CStr(Cant1 * Precio1))
                TxtMoneda6.Text = CStr(0)
            Else
                TxtMoneda6.TextoText(CStr(Cant1 * Precio1))
                TxtMoneda5.Text = CStr(0)
            End If
        End If
    End Sub
    Private Sub txtmoneda10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtMoneda10.KeyPress

        Dim i As Short

        i = CShort(Asc(e.KeyChar))
        If i = 13 Then
            TxtMoneda11.Focus()

        End If

        If i = 0 Then e.Handled = True
    End Sub
    Private Sub txtmoneda10_Validated(sender As Object, e As System.EventArgs) Handles TxtMoneda10.Validated

        MakeTotales()
    End Sub
    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_Validated(sender As Object, e As System.EventArgs) Handles TextBox5.Validated
        If cmdGrabar.Enabled = True Then
            If TextBox5.Text = "" Then
                Mensaje("La fecha del comprobante no puede quedar en blanco")
                TextBox8.Focus()
            End If

            If IsDate(TextBox5.Text) Then
                TextBox5.Text = CStr(CDate(TextBox5.Text))

                Dim Ct1 As Long = CLng(TextBox3.Tag)

                Dim numt As Long = sentFuncion.Validar_Tabla("CODDEVOLUCION", "DEVOLUCION", "NUMDEVOLUCION", TextBox4.Text, CStr(Principal.EmpCodigo) & " AND FECHADEVOLUCION = '" & TextBox5.Text & "' " & _
                " AND CODCOMPROBANTE = " & Ct1 & " ", True)

                If numt = 0 Then
                    Mensaje("Codigo nuevo")
                Else
                    If cmdGrabar.Text = "&Grabar" Then
                        TextBox1.Text = CStr(numt)
                        If cmdGrabar.Enabled = True Then Mensaje("Comprobante ya Existe..!!!")
                        HabilitarBotones()
                        AsignarDataBindsBuscar(CLng(TextBox1.Text))
                        CargarDatos = True
                        CargarDetalle()

                    End If
                End If
            Else
                Mensaje("La fecha introducida no es válida")
            End If
        End If

    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub txtCotizacion1_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtCotizacion2_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub rbCotizacion1Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = CStr(rbCotizacion1Compra.Tag)
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion1Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion1Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda1.Text = CStr(rbCotizacion1Venta.Tag)
            TxtMoneda1.TextoText(TxtMoneda1.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Compra_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Compra.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = CStr(rbCotizacion2Compra.Tag)
            TxtMoneda2.TextoText(TxtMoneda2.Text)
        End If
    End Sub

    Private Sub rbCotizacion2Venta_CheckedChanged(sender As Object, e As EventArgs) Handles rbCotizacion2Venta.CheckedChanged
        If cmdGrabar.Enabled = True Then
            TxtMoneda2.Text = CStr(rbCotizacion2Venta.Tag)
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

    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim i As Short
        i = CShort(Asc(e.KeyChar))
        If i = 13 Then
            If TextBox6.Text = "" Then
                TextBox6.Focus()
            Else
                If TextBox8.Text <> "" And TextBox7.Text = "" Then
                    TextBox7.Focus()
                Else
                    TextBox9.Focus()
                End If
            End If
        End If

        If i = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("VENTAS", "CONVERT(VARCHAR(10),FECHAVENTA,103)", "CODVENTA", "NUMVENTA", _
                "Buscar Factura de Venta", _
                " ESTADO = 0 AND CODCLIENTE = " & TextBox2.Tag & " AND TIPOVENTANETA=1 AND CODCOMPROBANTE = " & TextBox8.Tag & " AND CODEMPRESA = ", _
                "", "", "", "", "", "", "", "", "", "", "", "")

            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox7.Text = MdBuscador.Campo_numero_tablas
            End If

            e.Handled = True

        End If

        If i = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                If TextBox8.Text <> "" And TextBox7.Text = "" Then
                    TextBox7.Focus()
                Else
                    TextBox9.Focus()
                End If
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda5_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda4.Focus()
            Case Keys.Down
                TxtMoneda6.Focus()
        End Select
    End Sub

    Private Sub TextBox8_Validated(sender As Object, e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox8, Label23, "CODCOMPROBANTE", _
        "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", CStr(Principal.EmpCodigo)))
        If TextBox8.Text = "" Then
            TextBox7.Text = ""
            TextBox2.ReadOnly = False
        Else
            TextBox2.ReadOnly = True
        End If
    End Sub

    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim i As Short
        i = CShort(Asc(e.KeyChar))

        If i = 13 Then
            TextBox7.Focus()
        End If

        If i = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", _
             "NUMTIPOCOMPRO", "Comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(MdBuscador.Campo_clave_tablas) <> 0 Then
                TextBox8.Tag = MdBuscador.Campo_clave_tablas
                TextBox8.Text = MdBuscador.Campo_numero_tablas
                Label23.Text = MdBuscador.Campo_descripcion_tablas
            End If
            i = 0
        End If
        If i = 0 Then e.Handled = True

    End Sub

    Private Sub TextBox7_Validated(sender As Object, e As System.EventArgs) Handles TextBox7.Validated
        Dim Ct As Long
        If cmdGrabar.Enabled = True Then
            If TextBox7.Text.Trim = "" Then
                TextBox8.ReadOnly = False
                GroupBox2.Enabled = True
                If TextBox8.Text.Trim = "" Then
                    TextBox8.Focus()
                End If

            Else
                If TextBox7.Text = "" Then
                    TextBox8.ReadOnly = False
                    GroupBox2.Enabled = True
                    Exit Sub
                End If
                Ct = CLng(TextBox8.Tag)
                existeVenta = sentFuncion.Validar_Tabla("CODVENTA", "VENTAS", "NUMVENTA", TextBox7.Text, _
                    CStr(Principal.EmpCodigo) & " AND CODCLIENTE = " & TextBox2.Tag & " AND CODCOMPROBANTE = " & Ct & " ", True)
                If existeVenta = 0 Then

                    Mensaje("Comprobante de Ventas no Existe")
                    TextBox7.Text = ""
                    TextBox7.Focus()

                Else

                    If sentFuncion.Validar_Tabla("ESTADO", "VENTAS", "CODVENTA", CStr(existeVenta), CStr(Principal.EmpCodigo), True) = 1 Then 'solo la anulada = 1
                        Mensaje("Esta venta está anulada, no puede aplicar una devolución")
                        TextBox7.Text = ""
                        TextBox7.Tag = 0
                        TextBox7.Focus()
                    Else

                        If sentFuncion.Validar_Tabla("CODCLIENTE", "VENTAS", "CODVENTA", CStr(existeVenta), CStr(Principal.EmpCodigo), True) = TextBox2.Tag Then

                            CargarDetalleVenta()
                            Me.TxtMoneda17.Text = sentFuncion.Descripcion_Tabla("PORCENTAJEDESCUENTO", "VENTAS", "CODVENTA", CStr(existeVenta), Principal.EmpCodigo, True)
                            Me.TxtMoneda17.TextoSQL(TxtMoneda17.Text)
                            TextBox8.ReadOnly = True
                            TextBox13.Text = ""
                            Label29.Text = ""
                            With sentFuncion.TraerDataTable("SELECT CODVENDEDOR, COTIZACION1, COTIZACION2 From VENTAS WHERE CODVENTA = " & existeVenta).Rows.Item(0)
                                TextBox13.Tag = .Item("CODVENDEDOR")
                                TxtMoneda1.TextoSQL(CStr(.Item("COTIZACION1")))
                                TxtMoneda2.TextoSQL(CStr(.Item("COTIZACION2")))
                            End With
                            TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", CStr(TextBox13.Tag), Principal.EmpCodigo, True)
                            Label29.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, Principal.EmpCodigo, True)

                            TextBox7.Tag = existeVenta
                            GroupBox4.Enabled = False

                        Else
                            Mensaje("La Factura Nº " & TextBox7.Text.Trim & " no pertenece al cliente " & Label19.Text.Trim & "!")
                            TextBox7.Text = ""
                            TextBox7.Focus()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub AgregarProductoQueNoSeFacturoPeroSePuedeDevolver()

        Try
            Dim Renglon_Ven As DataRow
            Renglon_Ven = detVentas.NewRow

            Renglon_Ven("CODPRODUCTO") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", "11210", CStr(Principal.EmpCodigo), True)
            Renglon_Ven("COSTOPROMEDIO") = 0
            Renglon_Ven("Cantidad") = 1
            Dim p As Integer = CInt(sentFuncion.Validar_Tabla("I.IVA", "PRODUCTOS P JOIN IVA I ON I.CODIVA = P.CODIVA", "CODPRODUCTO =" & Renglon_Ven("CODPRODUCTO") & " AND P.CODEMPRESA = " & Principal.EmpCodigo & "---", CStr(1), CStr(1), True))

            Renglon_Ven("PorIva") = p
            Renglon_Ven("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", CStr(existeVenta), CStr(Principal.EmpCodigo), True)
            Renglon_Ven("PorDesc") = 0
            Renglon_Ven("Porcencomi") = 0

            detVentas.Rows.Add(Renglon_Ven)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub CargarDetalleVenta()
        drVentas = sentVentas.drDetalle(existeVenta)

        MakeTableVenta()

        Try
            While drVentas.Read()
                MakeDataSetVenta()
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            drVentas.Close()
        End Try
    End Sub

    Public Sub CargarEntrega()
        drEntrega = sentVentas.drDetalleEntrega(existeVenta)

        MakeTableEntrega()

        Try
            While drEntrega.Read()
                MakeDataSetEntrega()
            End While
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            drEntrega.Close()
        End Try
    End Sub

    Private Sub MakeTableVenta()

        detVentas = New DataTable("detVentas")

        Dim Columna_CodProducto As DataColumn = New DataColumn("CodProducto", GetType(Long))
        Dim Columna_CodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(Long))
        Dim Columna_Cantidad As DataColumn = New DataColumn("Cantidad", GetType(String))
        Dim columna_ultimoCosto As DataColumn = New DataColumn("UltimoCosto", GetType(String))
        Dim Columna_COSTOPROMEDIO As DataColumn = New DataColumn("Costopromedio", GetType(String))
        Dim Columna_precioventabruto As DataColumn = New DataColumn("Precioventabruto", GetType(String))
        Dim Columna_precioventaneto As DataColumn = New DataColumn("Precioventaneto", GetType(String))
        Dim Columna_PRECIOVENTALISTA As DataColumn = New DataColumn("Precioventalista", GetType(String))
        Dim Columna_PorIva As DataColumn = New DataColumn("PorIva", GetType(String))
        Dim Columna_PorDesc As DataColumn = New DataColumn("PorDesc", GetType(String))
        Dim Columna_Porcencomi As DataColumn = New DataColumn("Porcencomi", GetType(String))

        detVentas.Columns.Add(Columna_CodProducto)
        detVentas.Columns.Add(Columna_CodMoneda)
        detVentas.Columns.Add(Columna_Cantidad)
        detVentas.Columns.Add(Columna_precioventabruto)
        detVentas.Columns.Add(Columna_precioventaneto)
        detVentas.Columns.Add(Columna_PRECIOVENTALISTA)
        detVentas.Columns.Add(Columna_COSTOPROMEDIO)
        detVentas.Columns.Add(columna_ultimoCosto)
        detVentas.Columns.Add(Columna_PorIva)
        detVentas.Columns.Add(Columna_PorDesc)
        detVentas.Columns.Add(Columna_Porcencomi)

    End Sub

    Private Sub MakeDataSetVenta()

        Dim fila_Ven As Integer = detVentas.Rows.Count + 1
        Dim Renglon_Ven As DataRow

        Renglon_Ven = detVentas.NewRow
        detVentas.Rows.Add(Renglon_Ven)

        detVentas.Rows(fila_Ven - 1).Item("CodProducto") = drVentas("codproducto")
        txtPrecio.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD

        txtPrecio.Text = CStr(drVentas("cantidadventa"))
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila_Ven - 1).Item("Cantidad") = txtPrecio.Text

        txtPrecio.Text = CStr(drVentas("Iva"))
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila_Ven - 1).Item("PorIva") = txtPrecio.Text

        txtPrecio.Text = CStr(drVentas("Desc"))
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila_Ven - 1).Item("PorDesc") = txtPrecio.Text

        txtPrecio.Text = CStr(drVentas("Porcencomi"))
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila_Ven - 1).Item("Porcencomi") = txtPrecio.Text
        detVentas.Rows(fila_Ven - 1).Item("CodMoneda") = drVentas("CodMoneda")

        If GroupBox2.Enabled = True Then
            Dim Cotiz2 As Decimal = CDec(TxtMoneda2.Text.Replace(".", "").Replace(",", "."))
            TextBox6.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "VENTAS", "CODVENTA", CStr(drVentas("CODVENTA")), CStr(Principal.EmpCodigo), True)
            TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", CStr(TextBox6.Tag), Principal.EmpCodigo, True)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", CStr(TextBox6.Tag), Principal.EmpCodigo, True)
            DecimalCotizacion()
            DecimalMoneda()
            TxtMoneda1.Text = sentFuncion.Descripcion_Tabla("COTIZACION1", "VENTAS", "CODVENTA", CStr(drVentas("CODVENTA")), Principal.EmpCodigo, True)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.Text = sentFuncion.Descripcion_Tabla("COTIZACION2", "VENTAS", "CODVENTA", CStr(drVentas("CODVENTA")), Principal.EmpCodigo, True)
            If CDec(TxtMoneda1.TxtMonedaBase) > 1 Then
                TxtMoneda1.Text = CStr(Cotiz2)
                TxtMoneda2.Text = CStr(Cotiz2)
                TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            End If
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            GroupBox2.Enabled = False
        End If
        If CDbl(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(drVentas("CODMONEDA")), Principal.EmpCodigo, True)) = 1 Then
            txtPrecio.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        Else
            txtPrecio.TxtMonedaDecimales = CStr(0)
        End If

        txtPrecio.Text = CStr(drVentas("precioventabruto"))
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila_Ven - 1).Item("precioventabruto") = txtPrecio.Text

        txtPrecio.Text = CStr(drVentas("precioventaneto"))
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila_Ven - 1).Item("precioventaneto") = txtPrecio.Text

        txtPrecio.Text = CStr(drVentas("precioventalista"))
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila_Ven - 1).Item("precioventalista") = txtPrecio.Text

        txtPrecio.Text = CStr(drVentas("costoultimo"))
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila_Ven - 1).Item("UltimoCosto") = txtPrecio.Text

        txtPrecio.Text = CStr(drVentas("Costopromedio"))
        txtPrecio.TextoSQL(txtPrecio.Text)
        detVentas.Rows(fila_Ven - 1).Item("Costopromedio") = txtPrecio.Text
    End Sub

End Class
End Namespace

Namespace stock
Partial Public Class ProduccionIngresoProducto
    Inherits System.Windows.Forms.Form

    Dim Candecimales, decimales As Integer
    Dim Suma As String

    Private Sub TxtMoneda3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda7.Text = "" Then TxtMoneda7.Text = 0
        TxtMoneda7.Text = Funcion.Descripcion_Tabla("'') AS NADA, ISNULL(SUM(SALDO),0", "ORDENPRODUCCIONDETALLE", "CODPRODUCTO = " & Val(TextBox9.Tag) & " AND SALDO > 0 ----", "PEDRO GOMEZ", EmpCodigo)
        If TxtMoneda7.Text = "" Then TxtMoneda7.Text = 0
        Dim Agregado As Decimal = 0
        If EstadoDetalle = 0 Then
            detProduccion.DefaultView.RowFilter = "CodProducto = " & Val(TextBox9.Tag) & " "
            For i As Long = 0 To detProduccion.DefaultView.Count - 1
                Agregado = Agregado + CDec(detProduccion.DefaultView(i).Item("Cantidad"))
            Next
            detProduccion.DefaultView.RowFilter = ""
        End If
        TxtMoneda7.Text = CDec(TxtMoneda7.Text) - Agregado - CDec(TxtMoneda3.Text)
        If CDec(TxtMoneda7.Text) < 0 Then
            Mensajes("Cantidad Ingreso no puede ser mayor que Cantidad Orden")
            limpiarDetalle()

            TextBox9.Focus()
            Exit Sub
        End If

        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        txtFocus.Text = "linea"
        txtFocus.Focus()

    End Sub

    Private Sub TextBox17_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Mensajes(Funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox17, Label31, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo))

    End Sub

    Private Sub MonedaPredeterminada()
        Try


            Dim dtsPredeterminados As New DataSet
            dtsPredeterminados = Funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()


            Label21.DataBindings.Add(New Binding("Text", dtsPredeterminados, "Table.DESMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Text", dtsPredeterminados, "Table.NUMMONEDA"))
            TextBox6.DataBindings.Add(New Binding("Tag", dtsPredeterminados, "Table.CODMONEDA"))

            TextBox6.DataBindings.Clear()
            Label21.DataBindings.Clear()
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As System.Exception
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try



    End Sub

    Private Sub MonedaCotizacion()
        Try


            Dim dtsCotizacionValor As New DataSet
            DecimalCotizacion()
            dtsCotizacionValor = Funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha2.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.DataBindings.Add(New Binding("Text", dtsCotizacionValor, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtsCotizacionValor, "Table.Cotizacion2Venta"))

            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch ex As System.Exception

        Finally
            If TxtMoneda1.Text.Length = 0 Or TxtMoneda2.Text.Length = 0 Then
                Mensajes("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
        DecimalMoneda()
    End Sub
    Sub DecimalMoneda()


        decimales = Val(Funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox6.Text, EmpCodigo))
        If decimales = 0 Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE

        End If


        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda7.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda8.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda9.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = 0

    End Sub

    Sub DecimalCotizacion()

        If Funcion.DecimalPrincipal(EmpCodigo) = True Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0


        End If

    End Sub


    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Linea = dgDetalle.CurrentRowIndex + 1
            dgDetalle.Select(Linea - 1)
            CargarLinea()
        Catch
        Finally
        End Try


    End Sub
    Private Sub MakeTotales()
        Dim Cantidades As Decimal
        Dim costos As Decimal

        For index As Long = 0 To detProduccion.Rows.Count - 1
            Cantidades = Cantidades + CDec(detProduccion.Rows(index).Item("Cantidad"))
            costos = costos + CDec(detProduccion.Rows(index).Item("CostoTotal"))


        Next

        TxtMoneda12.Text = detProduccion.Rows.Count
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        TxtMoneda8.Text = Cantidades
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda9.Text = costos
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        If TextBox9.Text <> "" Then

            TextBox9.Tag = Funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            If TextBox9.Tag = 0 Then

                limpiarDetalle()
                Mensajes("Código de Producto no existe...")

                TextBox9.Focus()
                Exit Sub
            End If
            If Funcion.Validar_Tabla("CODORDENPRODUCCION", "ORDENPRODUCCIONDETALLE", "CODPRODUCTO = " & Val(TextBox9.Tag) & " AND SALDO > 0 ----", "PEDRO GOMEZ", EmpCodigo) = 0 Then

                Mensajes("El Producto " & Funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo) & " no tiene Orden Producción cargado...Verifique!!!")
                limpiarDetalle()

                TextBox9.Focus()
                Exit Sub
            End If


            TextBox1.Text = Funcion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)

            If TextBox1.Text = "0" Then TextBox1.Text = ""
            TxtMoneda7.Text = Funcion.Descripcion_Tabla("'') AS NADA, ISNULL(SUM(SALDO),0", "ORDENPRODUCCIONDETALLE", "CODPRODUCTO = " & Val(TextBox9.Tag) & " AND SALDO > 0 ----", "PEDRO GOMEZ", EmpCodigo)
            Costo = Funcion.Descripcion_Tabla("'') AS NADA, ISNULL(SUM(SALDO),0", "ORDENPRODUCCIONDETALLE", "CODPRODUCTO = " & Val(TextBox9.Tag) & " AND SALDO > 0 ----", "PEDRO GOMEZ", EmpCodigo)
            If TxtMoneda7.Text = "" Then TxtMoneda7.Text = 0

            If EstadoDetalle = 0 Then
                detProduccion.DefaultView.RowFilter = "CodProducto = " & Val(TextBox9.Tag) & " "
                Suma = "0"
                For i As Long = 0 To detProduccion.DefaultView.Count - 1

                    Suma = CDec(Suma) + CDec(detProduccion.DefaultView(i).Item("Cantidad"))
                Next
            Else


                Suma = "0"

            End If
            If EstadoDetalle = 0 Then TxtMoneda3.Text = 1
            Suma = CDec(Suma) + 1

            TxtMoneda7.Text = CDec(TxtMoneda7.Text) - CDec(Suma)
            detProduccion.DefaultView.RowFilter = ""
            If TxtMoneda7.Text < 0 Then
                Mensajes("Cantidad Ingreso no puede ser mayor que Cantidad Orden")
                limpiarDetalle()

                TextBox9.Focus()
                Exit Sub

            End If
            TxtMoneda7.TextoSQL(TxtMoneda7.Text)
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)


        Else    ' El codigo de Barras viene en blanco
            limpiarDetalle()
            cmdGrabar.Focus()

        End If
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensajes(Fecha2.Mensaje)
    End Sub

    Sub buscar()
        Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Cód. Original", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then TextBox9.Text = Campo_numero_tablas
    End Sub
    Sub BuscarComprobante()
        Buscar_Tabla_Ultimo("PRODUCCIONINGRESOPRODUCTO P INNER JOIN TIPOCOMPROBANTE TC ON P.CODCOMPROBANTE = TC.CODCOMPROBANTE INNER JOIN SUCURSAL S ON P.CODSUCURSAL = S.CODSUCURSAL INNER JOIN PROVEEDOR PR ON P.CODPROVEEDOR = PR.CODPROVEEDOR", "CAST(P.NUMCOMPROBANTE AS VARCHAR)+' / '+ TC.NUMTIPOCOMPRO + ' / ' + RTRIM(PR.APELLIDO)+ ' ' + RTRIM(PR.NOMBRE) ", "P.CODINGRESOPROTER", "CONVERT(VARCHAR(10), P.FECHACOMPROBANTE, 103)", "Ingreso de Productos Terminados", "P.CODEMPRESA = ", "", "", "S.NUMSUCURSAL", "Sucursal", "", "", "", "", "", "")

        If Campo_clave_tablas <> "0" Then
            Me.Tag = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            CargarDatos = True
        End If

    End Sub

    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled = True Then
            TextBox9.Focus()
        Else
            cmdNuevo.Focus()

        End If
    End Sub
    Private Sub CalcularCosto()
        Dim Costo = "0"
        Dim Cantidad As String
        Dim cantidadPedido As String
        For i As Long = 0 To detProduccion.Rows.Count - 1
            Cantidad = detProduccion.Rows(i).Item("CantidadOrden")
            Cantidad = Cantidad.Replace(".", "")
            Cantidad = Cantidad.Replace(",", ".")

            cantidadPedido = detProduccion.Rows(i).Item("Cantidad")
            cantidadPedido = cantidadPedido.Replace(".", "")
            cantidadPedido = cantidadPedido.Replace(",", ".")

            Costo = Funcion.Obtener_Costo_Total(CLng(detProduccion.Rows(i).Item("CodProducto")), cantidadPedido, Cantidad)

            If Costo = "" Then Costo = "0"

            detProduccion.Rows(i).Item("CostoTotal") = Costo


        Next
    End Sub

    Private Sub TextBox9_TextChanged(sender As Object, e As EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Me.Tag > 0 Or Me.cmdGrabar.Text = "&Grabar" Then
            impresiondirecta()
        Else
            Mensaje("No puede imprimir si no eligio un comprobante!!")
        End If
    End Sub
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub cmdConsulta_Click(sender As Object, e As EventArgs) Handles cmdConsulta.Click
        If Me.Tag > 0 Or Me.cmdGrabar.Text = "&Grabar" Then
            VerConsulta()
        Else
            Mensaje("No puede previsualizar si no eligio un comprobante!!")
        End If
    End Sub

    Private Sub dgDetalle_Navigate(sender As Object, ne As NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub
End Class
End Namespace

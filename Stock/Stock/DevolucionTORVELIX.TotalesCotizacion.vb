Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BD
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Imaging
Imports Microsoft.Office.Interop

Namespace Stock
Partial Public Class DevolucionTORVELIX
    Inherits System.Windows.Forms.Form
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = 0 Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(TextBox6.Tag), EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda5.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda7.TxtMonedaDecimales = Candecimales
        TxtMoneda8.TxtMonedaDecimales = Candecimales
        TxtMoneda9.TxtMonedaDecimales = Candecimales
        TxtMoneda10.TxtMonedaDecimales = Candecimales
        TxtMoneda11.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales
        TxtMoneda13.TxtMonedaDecimales = Candecimales
        TxtMoneda14.TxtMonedaDecimales = Candecimales
        TxtMonedaTemp.TxtMonedaDecimales = Candecimales
        TxtMonedaTemp2.TxtMonedaDecimales = Candecimales
        TxtMonedaTemp3.TxtMonedaDecimales = Candecimales
        txtPrecio.TxtMonedaDecimales = Candecimales
    End Sub

    Private Sub MonedaPredeterminadaMayorista()
        Try
            TextBox6.Text = "DL"
            TextBox6.Tag = funcion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = funcion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try
    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(moneda), EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim cot As New DataSet
        cot = funcion.Moneda_Cotizacion(EmpCodigo, moneda, Fecha1.FechaCadena)
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.DataBindings.Add(New Binding("Text", cot, "Table.Cotizacion1Venta"))
        TxtMoneda24.DataBindings.Clear()
        TxtMoneda24.TextoSQL(TxtMoneda24.Text)
    End Sub

    Public Sub CotizacionMonedaProducto()
        Dim cot As New DataSet
        cot = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox10.Tag), Fecha1.FechaCadena)
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", cot, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.TextoSQL(TxtMoneda15.Text)
    End Sub

    Public Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(TextBox10.Tag), EmpCodigo) = True Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda14.TxtMonedaDecimales = 5
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
            TxtMoneda14.TxtMonedaDecimales = 0
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If e.Button = MouseButtons.Right Then Exit Sub
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        Try
            Dim grilla As DataGrid = CType(sender, DataGrid)
            Dim myHitTest As System.Windows.Forms.DataGrid.HitTestInfo
            myHitTest = grilla.HitTest(e.X, e.Y)
            Linea = dgDetalle.Item(myHitTest.Row, 0)
            dgDetalle.Select(myHitTest.Row)
            CargarLinea()
        Catch
        Finally
        End Try
    End Sub

    Private Sub MakeTotales()
        Dim exe, gra, iv, desc, preneto, totcan, totcos, cos, can As Decimal
        Dim dato As Decimal
        Dim f As Integer
        For f = 1 To detDevolucion.Rows.Count
            dato = detDevolucion.Rows(f - 1).Item("Exenta")
            exe = exe + dato
            dato = detDevolucion.Rows(f - 1).Item("Gravada")
            gra = gra + dato
            dato = detDevolucion.Rows(f - 1).Item("Iva")
            iv = iv + dato
            dato = detDevolucion.Rows(f - 1).Item("Descuento")
            desc = desc + dato
            dato = detDevolucion.Rows(f - 1).Item("cantidad")
            can = can + dato
            cos = detDevolucion.Rows(f - 1).Item("costopromedio")
            totcos = cos * dato
            totcan = totcan + totcos
            dato = 0
        Next
        TxtMoneda10.Text = desc
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        dato = exe + gra
        TxtMoneda9.Text = dato
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda7.Text = exe
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.Text = gra
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda26.Text = can
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        iv = Math.Round(iv, Candecimales)
        TxtMoneda11.Text = iv : preneto = iv
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        dato = exe + gra - desc
        TxtMoneda12.Text = dato
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        TxtMoneda13.Text = totcan
        TxtMoneda13.TextoSQL(TxtMoneda13.Text)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text = "" Then
            Me.cmdGrabar.Focus()
            Exit Sub
        End If
        Dim codproducto As Long = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        Dim cont As Integer
        If codproducto = 0 Then
            Mensajes("El codigo de producto no existe")
            LimpiarDetalle()
            TextBox9.Focus()
            Exit Sub
        End If
        For cont = 1 To detDevolucion.Rows.Count
            If EstadoDetalle = 2 And (cont <> Linea) Then
                If (detDevolucion.Rows(cont - 1).Item("codigo") = TextBox9.Text) Then
                    Mensajes("Este producto ya fue ingresado")
                    TextBox9.Focus()
                    Exit Sub
                End If
            ElseIf EstadoDetalle = 0 Then
                If (detDevolucion.Rows(cont - 1).Item("codigo") = TextBox9.Text) Then
                    Mensajes("Este producto ya fue ingresado")
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        Next
        Dim dato As Decimal
        If EstadoDetalle = 0 Then
            dato = 1
            TxtMoneda3.Text = dato
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        End If
        Dim dtd As New DataTable
        TextBox9.Tag = codproducto
        If dtd.Rows.Count > 0 Then dtd.Rows.Clear()
        dtd = sentDevolucion.Productos_Datos(codproducto, EmpCodigo, CLng(TextBox11.Tag))
        LimpiarDatabindsMoneda()
        LimpiarDatabinds()
        activotxt.DataBindings.Clear()
        TextBox10.DataBindings.Add(New Binding("Text", dtd, "DESPRODUCTO"))
        TextBox10.DataBindings.Add(New Binding("Tag", dtd, "CODMONEDA"))
        DecimalCotizacionProducto()
        CotizacionMonedaProducto()
        TxtMoneda18.DataBindings.Add(New Binding("Text", dtd, "ULTIMOCOSTO"))
        TxtMoneda19.DataBindings.Add(New Binding("Text", dtd, "PORCENTAJEIVA"))
        TxtMoneda20.DataBindings.Add(New Binding("Text", dtd, "COHEFICIENTEIVA"))
        TxtMoneda21.DataBindings.Add(New Binding("Text", dtd, "PORCENTAJEDESCUENTO"))
        TxtMoneda14.DataBindings.Add(New Binding("Text", dtd, "COSTOPROMEDIO"))
        TextBox19.DataBindings.Add(New Binding("Tag", dtd, "PRODUCTOACTIVO"))
        CodigoLinea.DataBindings.Add(New Binding("Text", dtd, "CODLINEA"))
        If TextBox19.Tag = 0 Then
            Mensajes("Este producto ya está INACTIVO...")
            TextBox9.Text = ""
            TextBox9.Focus()
            Exit Sub
        End If
        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
        TxtMoneda20.TextoSQL(TxtMoneda20.Text)
        TxtMoneda21.TextoSQL(TxtMoneda21.Text)
        TxtMoneda4.Text = SugerirPrecio(CLng(TextBox9.Tag), CLng(TextBox11.Tag), CLng(TextBox14.Tag))
        precioventalista = TxtMoneda4.Text

        Dim precio As Decimal
        Dim costo As Decimal
        Dim pxmd As Decimal
        Dim pxmh As Decimal
        Dim mdol As Decimal
        If TextBox10.Tag <> TextBox6.Tag Then
            precio = TxtMoneda18.Text
            costo = TxtMoneda14.Text
            pxmd = TxtMoneda15.Text
            mdol = TxtMoneda1.Text
            pxmh = 0
            pxmh = precio * pxmd
            pxmh = pxmh / mdol
            precio = pxmh
            pxmh = 0
            pxmh = costo * pxmd
            pxmh = pxmh / mdol
            costo = pxmh
        End If
        precio = TxtMoneda18.Text
        If TextBox10.Tag <> TextBox6.Tag Then
            precio = funcion.Ajuste((precio * CDbl(TxtMoneda15.Text)) / CDbl(TxtMoneda1.Text), Candecimales)
        End If
        TxtMoneda18.Text = precio
        TxtMoneda18.TextoSQL(TxtMoneda18.Text)

        costo = TxtMoneda14.Text
        If TextBox10.Tag <> TextBox6.Tag Then
            costo = funcion.Ajuste((costo * CDbl(TxtMoneda15.Text)) / CDbl(TxtMoneda1.Text), Candecimales)
        End If
        TxtMoneda14.Text = costo
        TxtMoneda14.TextoSQL(TxtMoneda14.Text)


        canventa = 0
        prebruventa = 0
        prenetventa = 0
        prelisventa = 0
        cosventa = 0
        ivaventa = 0
        descventa = 0
        porcomiventa = 0
        encontro = 0
        Dim pxmc As Decimal
        If TextBox7.Text.Trim.Length = 0 Then
            detVentas.Rows.Clear()
        End If
        Dim f As Integer
        Dim can_unidad As Decimal
        For f = 1 To detVentas.Rows.Count
            If CDec(codproducto) = detVentas.Rows(f - 1).Item("codproducto") Then
                encontro = 1
                canventa = detVentas.Rows(f - 1).Item("cantidad")
                can_unidad = sentDevolucion.cantidad_devuelta(TextBox7.Tag, TextBox9.Tag)
                canventa -= can_unidad
                prebruventa = detVentas.Rows(f - 1).Item("precioventabruto")
                prenetventa = detVentas.Rows(f - 1).Item("precioventaneto")
                prelisventa = detVentas.Rows(f - 1).Item("precioventalista")
                cosventa = detVentas.Rows(f - 1).Item("ultimocosto")
                ivaventa = detVentas.Rows(f - 1).Item("poriva")
                descventa = detVentas.Rows(f - 1).Item("pordesc")
                porcomiventa = detVentas.Rows(f - 1).Item("precioventalista")
                pxmc = detVentas.Rows(f - 1).Item("costopromedio")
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
                TxtMoneda14.Text = pxmc
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda5.TextoSQL(TxtMoneda5.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda14.TextoSQL(TxtMoneda14.Text)
            Else
                Mensajes("Este producto ya fue completamente devuelto")
                LimpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
        Else
            If detVentas.Rows.Count = 0 Then
                CotizacionMonedaProducto()
                If TextBox10.Tag <> TextBox6.Tag Then
                    Dim pxm, pxmp As Decimal
                    pxmp = TxtMoneda4.Text
                    pxm = TxtMoneda15.Text
                    mdol = TxtMoneda1.Text
                    pxmc = 0
                    pxmc = pxmp * pxm
                    pxmc = pxmc / mdol
                End If
                TxtMoneda21.Text = CDec(funcion.Descripcion_Tabla("'') AS NADA,ISNULL(D.PORCENTAJEDESCUENTO,0", "DESCUENTOPRODUCTO D, DESCUENTOCLIENTEPRODUCTO DC WHERE DC.CODDESCUENTO = D.CODDESCUENTO AND DC.CODCLIENTE = " & CLng(TextBox2.Tag) & " AND DC.CODPRODUCTO = " & CLng(TextBox9.Tag) & " AND DC.CODEMPRESA = " & EmpCodigo & "--- ", "", "", EmpCodigo))
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
            Else
                Mensajes("Este producto no se encuentra en la venta especificada...!")
                LimpiarDetalle()
                TextBox9.Focus()
                Exit Sub
            End If
        End If

        Dim totcan As Decimal
        Dim totneto As Decimal
        If encontro = 1 Then
            If Me.TxtMoneda3.Text.Length = 0 Then
                dato = 1
                TxtMoneda3.Text = dato
                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            End If
            totcan = CDec(TxtMoneda3.Text)
            If totcan > canventa Then
                Mensajes("La cantidad ingresada es mayor al saldo")
                TxtMoneda3.Focus()
            End If
        End If
        If TxtMoneda4.Text.Length = 0 Then TxtMoneda4.Text = 0
        totcan = CDec(TxtMoneda3.Text)
        totneto = CDec(TxtMoneda4.Text)
        If CDbl(TxtMoneda19.Text) = 0 Then
            TxtMoneda5.TextoText(totcan * totneto)
            TxtMoneda6.Text = 0
        Else
            TxtMoneda6.TextoText(totcan * totneto)
            TxtMoneda5.Text = 0
        End If
    End Sub


End Class
End Namespace

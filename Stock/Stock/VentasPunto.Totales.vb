Imports stock.Funcion
Imports stock.APIShopping
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Namespace stock
Partial Public Class VentasPunto
    Inherits System.Windows.Forms.Form


    Private Sub MakeTotales()
        descuentogra = 0
        descuentoexe = 0

        Dim canLineas As Integer
        Dim numfila As Integer
        Dim totalExe As Decimal
        Dim totalGra As Decimal
        Dim descuentoTotal As Decimal
        Dim totalIva As Decimal
        Dim Descuento As Decimal
        Dim totaIva10 As Decimal
        Dim dbValor As Decimal
        Dim totalCantidad As Decimal

        Dim gra As Decimal
        Dim montoIva As String
        Dim patalon As String
        canLineas = detVentasPunto.Rows.Count
        numfila = 1

        While numfila <= canLineas

            If Me.cmdGrabar.Enabled = True Then
                If Val(TxtMoneda17.Text) > 0 Then
                    detVentasPunto.Rows(numfila - 1)("PorDesc") = TxtMoneda17.Text
                End If
            End If

            dbValor = detVentasPunto.Rows(numfila - 1).Item("Exenta")
            totalExe += dbValor
            dbValor = detVentasPunto.Rows(numfila - 1).Item("Gravada")
            totalGra += dbValor
            dbValor = detVentasPunto.Rows(numfila - 1).Item("Iva")
            totalIva += dbValor
            If detVentasPunto.Rows(numfila - 1).Item("Iva") > 0 Then
                descuentogra = descuentogra + detVentasPunto.Rows(numfila - 1).Item("Descuento")
            Else
                descuentoexe = descuentoexe + detVentasPunto.Rows(numfila - 1).Item("Descuento")
            End If

            dbValor = detVentasPunto.Rows(numfila - 1).Item("Descuento")
            descuentoTotal += dbValor
            dbValor = detVentasPunto.Rows(numfila - 1).Item("cantidad")
            totalCantidad += dbValor
            dbValor = 0
            numfila += 1

        End While

        If Val(TxtMoneda17.Text) > 0 Then
            descuentoTotal = ((totalExe + totalGra) * CDec(TxtMoneda17.Text)) / 100 'saca el descuento

            descuentoTotal = Math.Round(descuentoTotal, canDecimales)

            If Me.cmdGrabar.Enabled = True Then
                Dim i As Integer
                For i = 0 To detVentasPunto.Rows.Count - 1
                    detVentasPunto.Rows(i)("Descuento") = Math.Round(((CDec(detVentasPunto.Rows(i).Item("Exenta")) + CDec(detVentasPunto.Rows(i).Item("Gravada"))) * CDec(TxtMoneda17.Text)) / 100, canDecimales)
                    Dim PrecioNeto As Decimal = 0
                    If detVentasPunto.Rows(i).Item("PorIva") = "0" Then
                        PrecioNeto = CDec(detVentasPunto.Rows(i).Item("PrecioVentaBruto")) - Math.Round((CDec(detVentasPunto.Rows(i).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text)) / 100, canDecimales)
                    Else
                        PrecioNeto = CDec(detVentasPunto.Rows(i).Item("PrecioVentaBruto")) - Math.Round((CDec(detVentasPunto.Rows(i).Item("PrecioVentaBruto")) * CDec(TxtMoneda17.Text)) / 100, canDecimales)
                        If TextBox11.Text = 1 Then
                            PrecioNeto = Math.Round(PrecioNeto / (1 + (CDec(detVentasPunto.Rows(i).Item("PorIva")) / 100)), canDecimales)
                        End If
                    End If
                    detVentasPunto.Rows(i)("PrecioVentaNeto") = PrecioNeto
                Next
            End If
        End If
        TxtMoneda10.Text = CStr(descuentoTotal)
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        Descuento = totalExe + totalGra
        TxtMoneda9.Text = CStr(Descuento)
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)

        TxtMoneda7.Text = CStr(totalExe)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)

        TxtMoneda8.Text = CStr(totalGra)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)

        TxtMoneda26.Text = CStr(totalCantidad)
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        If TextBox11.Text = 0 Then
            totalIva = Math.Round(totalIva, canDecimales)

            If Val(TxtMoneda17.Text) > 0 Then
                totalIva = IvaDeLineasConDescuento(False)
                totalIva = Math.Round(totalIva, canDecimales)

            End If

            TxtMoneda11.Text = CStr(totalIva)
            totaIva10 = totalIva
        Else
            If Val(TxtMoneda17.Text) > 0 Then
                totalIva = IvaDeLineasConDescuento(True)
                totalIva = Math.Round(totalIva, 0)
                totalIva = Math.Round(totalIva, canDecimales)


            End If
            totalIva = Math.Round(totalIva, canDecimales)

            TxtMoneda11.Text = CStr(totalIva)
            totaIva10 = totalIva
        End If

        TxtMoneda11.Text = CStr(totaIva10)
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        totalIva = Math.Round(totalIva, canDecimales)
        montoIva = CStr(totalIva)
        montoIva = montoIva.Replace(".", "")
        montoIva = montoIva.Replace(",", ".")
        TxtMoneda11.Tag = montoIva

        If TextBox11.Text = 1 Then
            gra = CDec(totalGra) - CDec(totalIva) ' 2.09.2023 para precio con Ivaincluido
        Else
            gra = CDec(totalGra)
        End If
        gra = Math.Round(gra, canDecimales)
        patalon = CStr(gra)
        patalon = patalon.Replace(".", "")
        patalon = patalon.Replace(",", ".")

        TxtMoneda8.Tag = patalon

        Dim montoRecibido As Decimal
        montoRecibido = TxtMoneda31.Text

        Dim vuelto As Decimal = totalExe + totalGra - descuentoTotal - montoRecibido

        TxtMoneda12.Text = CStr(vuelto)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CalcularVuelto()

    End Sub

    ''' <summary>
    ''' The VAT of the lines once the sale's discount percentage (TxtMoneda17) is taken off each
    ''' line's taxed amount, at each line's own rate: added on top of the price, or included in it
    ''' when ivaIncluido.
    ''' </summary>
    Private Function IvaDeLineasConDescuento(ByVal ivaIncluido As Boolean) As Decimal
        Dim total As Decimal = 0
        For Each fila As DataRow In detVentasPunto.Rows
            Dim gravada As Decimal = CDec(fila("Gravada"))
            Dim porIva As Decimal = CDec(fila("PorIva"))
            total += (gravada - Math.Round(gravada * CDec(TxtMoneda17.Text) / 100, canDecimales)) * porIva / If(ivaIncluido, 100 + porIva, 100)
        Next
        Return total
    End Function

    Private Sub TextBox9_Validated(sender As Object, e As EventArgs) Handles TextBox9.Validated
        If Not TextBox9.Text = "" Then

            TextBox9.Text = Funcion.Cadenas.Reemplazar(TextBox9.Text.ToString, "-", "/")
            TextBox9.Text = Funcion.Cadenas.AllTrim(TextBox9.Text.ToString)

            Dim codigo As Long
            codigo = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            Dim stockPatalon As Long = 0
            Dim Numlinea As Long
            Numlinea = sentFuncion.Validar_Tabla("CODLINEA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            Dim codcolor As Long
            codcolor = sentFuncion.Validar_Tabla("NUMCOLOR", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
            Dim palabra As String

            If Numlinea = 22 Or Numlinea = 20 Or Numlinea = 80 Or Numlinea = 21 Then
                stockPatalon = 1
            End If
            palabra = Mid(TextBox9.Text, 1, 3)
            If palabra = "500" Then stockPatalon = 1
            ' 22=PANTALON TERGAL EMPIRE
            ' 20=PANTALON TERGAL
            ' 80=pantalon TERGAL EMPIRE
            ' 21=PANTALON TERGAL LYCRA
            ' AGREGADO EL 14/06/24 PARA PONER PORCENTAJE DE DESCUENTO FIJO PARA PROMOCIONES

            If stockPatalon = 1 Then
                If CDate(TextBox5.Text) >= CDate("28/08/2026") And CDate(TextBox5.Text) <= CDate("30/08/2026") Then 'BLACK FRIDAY

                    If SucCodigo = 8 Or SucCodigo = 7 Or SucCodigo = 12 Then

                        Dim coddescuento As Long = 0

                        coddescuento = sentFuncion.Validar_Tabla("CODDESCUENTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")
                        Dim importe As Decimal = sentFuncion.Validar_Tabla("PORCENTAJEDESCUENTO", "DESCUENTOPRODUCTO", "CODDESCUENTO", CStr(coddescuento), EmpCodigo)

                        TxtMoneda32.Text = CStr(importe)
                    End If
                    If Numlinea = 88 Or Numlinea = 90 Or Numlinea = 100 Or Numlinea = 101 Then 'ZAPATILLAS 
                        stockPatalon = 0
                    End If

                End If


            End If

            TextBox9.Tag = codigo

            Dim nivelstock As Long
            nivelstock = sentFuncion.Validar_Tabla("STOCKMINIMO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            Dim stock2 As Long
            stock2 = sentFuncion.Validar_Tabla_Sin_Empresa11("CANTIDAD", "PRODUCTOSUCURSAL", "CODPRODUCTO", CStr(TextBox9.Tag & " AND CODSUCURSAL = " & TextBox17.Tag & ""))

            Dim falta As Long = nivelstock - stock2

            If nivelstock > stock2 Then
                Mensaje("Stock,de este producto esta por debajo del Nivel Minimo,repostar en:" & falta & "")
            End If

            If Not codigo = 0 Then


                If Not TextBox17.Text = "008" Then
                    If (detVentasPunto.Rows.Count = 12 And TxtMoneda17.Text > 0 Or detVentasPunto.Rows.Count = 13 And TxtMoneda17.Text = 0) And EstadoDetalle = 0 Then
                        Mensaje("Ha llegado al lìmite de lineas para emitir FACTURA," & vbCrLf & " si continua debe emitir TICKET !!!")
                    End If
                Else
                    If (detVentasPunto.Rows.Count = 12 And TxtMoneda17.Text > 0 And TextBox17.Text = "008" Or detVentasPunto.Rows.Count = 12 And TxtMoneda17.Text = 0 And TextBox17.Text = "008") And EstadoDetalle = 0 Then
                        MsgBox("Ha llegado al lìmite de 12 lineas para emitir FACTURA", MsgBoxStyle.Critical, "VentasPunto")
                        TextBox9.Text = ""
                        TextBox9.Focus()
                        Return

                    End If


                End If
                If Not sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo) = "008" Then

                End If
                Dim cantidad1, cantidad2 As Decimal
                If Me.EstadoDetalle = 0 Then cantidad2 = 1 : TxtMoneda3.Text = cantidad2 : Me.TxtMoneda3.TextoSQL(TxtMoneda3.Text)

                '-----------Verificamos si ya fue ingresado en la grilla el producto--------------------------"
                For x As Integer = 1 To detVentasPunto.Rows.Count
                    If Me.EstadoDetalle = 2 And Not x = Me.Linea Then
                        If detVentasPunto.Rows(x - 1).Item("codigo") = TextBox9.Text Then
                            EstadoDetalle = 2
                            Me.Linea = x
                            cantidad1 = detVentasPunto.Rows(x - 1).Item("Cantidad")
                            cantidad2 = TxtMoneda3.Text
                            TxtMoneda3.Text = cantidad1 + cantidad2
                            Exit For
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detVentasPunto.Rows(x - 1).Item("codigo") = TextBox9.Text Then
                                EstadoDetalle = 2
                                Me.Linea = x
                                cantidad1 = detVentasPunto.Rows(x - 1).Item("Cantidad")
                                cantidad2 = TxtMoneda3.Text
                                TxtMoneda3.Text = cantidad1 + cantidad2
                                Exit For
                            End If
                        End If
                    End If
                Next
                Dim miDataSet = New DataSet
                Dim otroDataSet = New DataSet

                TextBox9.Tag = codigo
                miDataSet.Dispose()
                miDataSet.Clear()
                miDataSet = sentVentasPunto.Productos_Datos(codigo, EmpCodigo, TextBox17.Tag, tipocliente, TextBox6.Tag)

                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                TextBox10.DataBindings.Add(New Binding("Text", miDataSet, "Table.DESPRODUCTO"))
                TextBox10.DataBindings.Add(New Binding("Tag", miDataSet, "Table.CODMONEDA"))
                TxtMoneda18.DataBindings.Add(New Binding("Text", miDataSet, "Table.ULTIMOCOSTO"))
                TxtMoneda19.DataBindings.Add(New Binding("Text", miDataSet, "Table.PORCENTAJEIVA"))
                TxtMoneda20.DataBindings.Add(New Binding("Text", miDataSet, "Table.COHEFICIENTEIVA"))
                TxtMoneda21.DataBindings.Add(New Binding("Text", miDataSet, "Table.PORCENTAJEDESCUENTO"))
                TxtMoneda33.DataBindings.Add(New Binding("Text", miDataSet, "Table.COSTOPROMEDIO"))
                LimpiarDatabindsMoneda()
                LimpiarDatabinds()
                DecimalCotizacionProducto()


                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda20.TextoSQL(TxtMoneda20.Text)
                TxtMoneda21.TextoSQL(TxtMoneda21.Text)
                TxtMoneda33.TextoSQL(TxtMoneda33.Text)
                TxtMoneda4.Text = 0
                If TextBox9.Text <> "999" Then


                    If sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", tipocliente, EmpCodigo) = "CPER" Then
                        Dim precio As Decimal = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", codigo, EmpCodigo)
                        If precio = 0 Then
                            precio = sentFuncion.TraeImporte("ULTIMOCOSTO", "PRODUCTOS", "CODPRODUCTO", codigo, EmpCodigo)
                        End If
                        precio = Math.Round(precio, canDecimales)
                        TxtMoneda4.Text = CStr(precio)
                    Else
                        Call SugerirPrecio(codigo)
                    End If
                Else
                    TxtMoneda4.Enabled = True
                    TxtMoneda4.ReadOnly = False
                    TxtMoneda4.Focus()
                End If

                precioventalista = TxtMoneda4.Text
                codmoneda = TextBox6.Tag

                CotizacionMonedaProducto()

                If TextBox11.Text = 1 And Not sentFuncion.Descripcion_Tabla("NUMTIPOCLIENTE", "TIPOCLIENTE", "CODTIPOCLIENTE", tipocliente, EmpCodigo) = "CPER" Then
                    Dim precioNeto As Decimal
                    Dim pv As Decimal = TxtMoneda4.Text
                    Dim ivaprecio As Decimal
                    If Principal.CALCIVA = 0 Then
                        ivaprecio = TxtMoneda19.Text
                    Else
                        ivaprecio = TxtMoneda22.Text
                    End If

                    precioNeto = CDec(Math.Round(CDbl(pv) * TxtMoneda20.Text, 0))


                    TxtMoneda4.TextoSQL(precioNeto)
                End If
                If TxtMoneda3.Text.Length = 0 Then
                    TxtMoneda3.Text = 0
                End If
                Dim codsucursal As String = "999"
                dr = sentVentasPunto.Producto_Sucursal(TextBox9.Tag, SucCodigo)
                Dim cantpedido As Decimal = TxtMoneda3.Text
                If dr.HasRows Then
                    While dr.Read
                        Dim cantminima As Decimal = dr.Item("cantidad")
                        If cantminima = 0 And StockNegativo = 0 Then
                            men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                            Call agregarNuevoDetalle()
                            TextBox9.Focus()
                            MsgBox(men, vbCritical, "Ventas")
                        Else
                            If cantpedido > cantminima And StockNegativo = 0 Then
                                men = "Este producto no tiene sufuciciente existencia en esta Sucursal...Verifique!!!"
                                Call agregarNuevoDetalle()
                                TextBox9.Focus()
                                MsgBox(men, vbCritical, "Ventas")
                            End If
                        End If
                    End While
                Else
                    If StockNegativo = 0 Then
                        men = "Este producto no tiene existencia en esta Sucursal...Verifique!!!"
                        Call agregarNuevoDetalle()
                        TextBox9.Focus()
                        MsgBox(men, vbCritical, "Ventas")
                    End If
                End If

                dr.Close()

#Region "GRABAR PRODUCTO"


                If Me.cmdGrabar.Enabled = True Then
                    If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                        If TxtMoneda3.Text.Length = 0 Then
                            TxtMoneda3.Text = 0
                        End If
                        If TxtMoneda4.Text.Length = 0 Then
                            TxtMoneda4.Text = 0
                        End If

                        Dim cantidad As Decimal = TxtMoneda3.Text
                        Dim precio As Decimal = TxtMoneda4.Text

                        If Me.ModificaPrecio = 2 Then
                            If precio < Me.precioventalista Then
                                Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                                TxtMoneda4.Text = precioventalista
                                precio = precioventalista
                                TxtMoneda4.Focus()
                            End If
                        End If
                        'VENTA


                        If TxtMoneda19.Text = 0 Then
                            TxtMoneda5.TextoText(cantidad * precio)
                            TxtMoneda6.Text = 0
                        Else
                            TxtMoneda5.Text = 0
                            TxtMoneda6.TextoText(cantidad * precio)
                        End If

                    End If
                End If
#End Region


            Else 'No esta el codigo
                Call limpiarDetalle()
                Mensaje("El codigo de producto no existe")
                TextBox9.Focus()
            End If
        Else
            Call limpiarDetalle()
            If detVentasPunto.Rows.Count <> 0 Then
                If cmdCobro.Enabled = True And Val(TextBox13.Text) = 0 And dtFormaCobro.Rows.Count = 0 Then
                    cmdCobro.Focus()
                    Exit Sub
                Else
                    Me.cmdGrabar.Focus()
                End If

            Else
                TextBox9.Focus()
            End If
        End If
    End Sub

    Private Sub txtmoneda4_Validated(sender As Object, e As EventArgs) Handles TxtMoneda4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
                If TxtMoneda32.Text.Length = 0 Then
                    TxtMoneda32.Text = 0
                End If
                Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
                Dim precio As Decimal = CDec(TxtMoneda4.Text)
                Dim porcdesc As Decimal = CDec(TxtMoneda32.Text)
                If Me.ModificaPrecio = 2 Then
                    If precio < Me.precioventalista Then
                        Mensaje("No puede ingresar precio menor al precio de lista sugerido")
                        TxtMoneda4.TextoSQL(CStr(precioventalista))
                        precio = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If

                'VENTA

                If TxtMoneda19.Text = 0 Then
                    TxtMoneda5.TextoSQL(cantidad * precio)
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(cantidad * precio)

                End If

                cotizacionMP = TxtMoneda1.Text

            End If

        End If
    End Sub

End Class
End Namespace

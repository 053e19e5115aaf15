' Turns one line typed on the debit-note form into a priced row of the detVentas table and mirrors
' its integer parts into per-product text boxes. MakeDataSet_Debitos reads price, quantity,
' discount and tax values from the TxtMoneda boxes and splits the line amount into exempt or
' taxed. It then writes the amounts back to TxtMoneda5 and TxtMoneda6 and either updates the row
' being edited or appends a new one. Form state such as EstadoDetalle, Me.Linea, ultimaLinea,
' CALCIVA and CANDECIMALES steers this path. MakeTotales runs last, so totals always reflect the
' row just written.
Imports Stock.Funcion
Imports System.Data.SqlClient
Imports Fecha.Fechas
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Stock.Reportes
Imports System.Drawing.Printing
Imports sentVarGlobales
Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' lineaPedido is stored unchanged in the row's LINEAPEDIDO column and defaults to 0. Every
    ''' numeric input is read with CDec from a text box, so empty or non-numeric text raises a
    ''' conversion error before any row is touched.
    ''' </summary>
    Private Sub MakeDataSet_Debitos(Optional ByVal lineaPedido As Integer = 0)
        Dim precio As Decimal = CDec(TxtMoneda3.Text)
        Dim cantidad As Decimal = CDec(TxtMoneda4.Text)
        Dim Exenta, Gravada As Decimal
        Dim COSTOPROMEDIO As Decimal
        Dim PorDesc As Decimal
        Dim PorIva As Decimal
        Dim IvaDescripcion As Decimal
        Dim newIva As Decimal


        Dim Iva10 As Decimal
        Dim Iva5 As Decimal
        Dim Gravada5 As Decimal

        Dim IvaTotal1 As Decimal

        IvaTotal1 = 0


        'CALCIVA = 0 Iva Incluido en el Precio de Venta
        'CALCIVA = 1 Iva no incluido en el precio de vneta

        Ultimocosto = CDec(TxtMoneda18.Text)
        ' PorDesc and porcDescLinea both come from TxtMoneda29, but only porcDescLinea is capped
        ' at 100. The uncapped PorDesc is the one tested in the exempt condition below.
        PorDesc = CDec(TxtMoneda29.Text)
        COSTOPROMEDIO = CDec(TxtMoneda28.Text)
        PorIva = CDec(TxtMoneda19.Text)

        IvaDescripcion = CDec(TxtMoneda20.Text)

        Gravada5 = CDec(TxtMoneda21.Text)
        Iva10 = CDec(TxtMoneda22.Text)
        Iva5 = CDec(TxtMoneda23.Text)


        Dim PorcIva As Decimal

        ' This picks two rates. PorcIva is later used as a divisor to strip tax from the net
        ' value, and PorIva is the percentage applied to get the tax amount. When CALCIVA is 1 and
        ' the row is taxed, Iva5 and Iva10 from TxtMoneda23 and TxtMoneda22 are used instead of
        ' TxtMoneda20 and TxtMoneda19.
        If CALCIVA = 1 Then
            ' The text is compared to 0 as a number. It is read before TxtMoneda6 is overwritten
            ' further down, so it holds whatever the box contained when the call started.
            If TxtMoneda6.Text = 0 Then
                PorcIva = IvaDescripcion
                PorIva = CDec(TxtMoneda19.Text)
            Else
                PorcIva = Iva5
                PorIva = Iva10
            End If
        Else
            PorcIva = CDec(TxtMoneda20.Text)

            PorIva = CDec(TxtMoneda19.Text)

        End If


        Dim porcDescLinea As Decimal
        Dim DescuentoLinea As Decimal
        Dim DescuentoNomi As Decimal
        Dim NewPrecioVtaNeto As Decimal


        porcDescLinea = CDec(TxtMoneda29.Text)

        ' The cap keeps the discount from making the discounted quantity negative. For example,
        ' 150 becomes 100, so the line amount becomes 0.
        If porcDescLinea > 100 Then
            porcDescLinea = 100
        End If

        ' This is the unrounded discounted share of TxtMoneda4's value. With 3 and 10%, it is 0.3.
        ' It only feeds NewPrecioVtaNeto.
        DescuentoLinea = CDec(cantidad * porcDescLinea / 100)


        ' This is the money value of the discount, stored in the Descuento column. With 1000, 3
        ' and 10%, it is 300.
        DescuentoNomi = CDec(precio * cantidad * porcDescLinea / 100)


        ' The line is treated as exempt when the taxed box was 0 and the discount is not exactly
        ' 100, or when no divisor rate is set. A zero PorcIva always lands here, so the division
        ' in the other branch never divides by zero.
        If (TxtMoneda6.Text = 0 And PorDesc <> 100) Or PorcIva = 0 Then


            ' The discounted quantity is rounded on its own before it is multiplied by the price.
            ' With precio 1000, cantidad 3, porcDescLinea 10 and CANDECIMALES 0, 0.3 rounds to 0 and
            ' Exenta is 3000. Decimal Math.Round rounds halves to even, so 0.5 also gives 0.
            Exenta = Math.Round(precio * (cantidad - (Math.Round(CDec(((CDec(cantidad) * CDec(porcDescLinea)) / 100)), CANDECIMALES))), CANDECIMALES)
            Gravada = 0
            newIva = 0

            ' NewPrecioVtaNeto is only declared above and never set, so it is still 0 here and
            ' this assignment always runs.
            If NewPrecioVtaNeto = 0 Then
                NewPrecioVtaNeto = cantidad - DescuentoLinea
            End If

        Else
            Exenta = 0
            Gravada = Math.Round(precio * (cantidad - (Math.Round(CDec(((CDec(cantidad) * CDec(porcDescLinea)) / 100)), CANDECIMALES))), CANDECIMALES)
            If NewPrecioVtaNeto = 0 Then
                NewPrecioVtaNeto = cantidad - DescuentoLinea
            End If

            ' This removes the tax from the net quantity. With cantidad 3, no discount and PorcIva
            ' 1.1, 3 / 1.1 = 2.727 rounds to 2.73.
            NewPrecioVtaNeto = Math.Round(NewPrecioVtaNeto / PorcIva, 2)
            ' Continuing the example with precio 1000 and PorIva 10, the tax is 1000 * 2.73 * 10 /
            ' 100 = 273. It is rounded to 2 places regardless of CANDECIMALES.
            newIva = Math.Round(CDec((((CDec(precio * NewPrecioVtaNeto)) * PorIva) / 100)), 2)

        End If

        ' The table is attached to myDataSet only once, on the first call, so repeated lines don't
        ' add it twice.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If

        TxtMoneda18.Text = CStr(Ultimocosto)

        ' The computed amounts are pushed back into the boxes, and the row reads them from there.
        ' The next call's exempt test also reads TxtMoneda6 as left here.
        TxtMoneda5.TextoSQL(CStr(Exenta))
        TxtMoneda6.TextoSQL(CStr(Gravada))

        ' EstadoDetalle 2 means an existing row is being edited. Me.Linea is 1-based, so the row
        ' at index Linea - 1 is overwritten in place.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Me.Linea - 1)!Codigo = TextBox9.Text
            detVentas.Rows(Me.Linea - 1)!Descripcion = TextBox10.Text
            detVentas.Rows(Me.Linea - 1)!Cantidad = TxtMoneda3.Text
            detVentas.Rows(Me.Linea - 1)!precioventabruto = TxtMoneda4.Text
            detVentas.Rows(Me.Linea - 1)!precioventaneto = NewPrecioVtaNeto
            detVentas.Rows(Me.Linea - 1)!precioventalista = precioventalista
            detVentas.Rows(Me.Linea - 1)!Exenta = TxtMoneda5.Text
            detVentas.Rows(Me.Linea - 1)!Gravada = TxtMoneda6.Text
            detVentas.Rows(Me.Linea - 1)!Iva = newIva
            detVentas.Rows(Me.Linea - 1)!DescuentoLinea = TxtMoneda29.Text
            detVentas.Rows(Me.Linea - 1)!PorIva = PorIva
            detVentas.Rows(Me.Linea - 1)!PorDesc = porcDescLinea
            detVentas.Rows(Me.Linea - 1)!Descuento = DescuentoNomi
            detVentas.Rows(Me.Linea - 1)!UltimoCosto = TxtMoneda18.Text
            detVentas.Rows(Me.Linea - 1)!Costopromedio = TxtMoneda28.Text
            detVentas.Rows(Me.Linea - 1)!Eliminado = 0
            detVentas.Rows(Me.Linea - 1)!Porcencomi = TxtMoneda30.Text
            ' CodProducto and CodMoneda come from two Validar_Tabla calls keyed on the TextBox9
            ' text and Principal.EmpCodigo.
            detVentas.Rows(Me.Linea - 1)!CodProducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Me.Linea - 1)!CodMoneda = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Me.Linea - 1)!LINEAPEDIDO = lineaPedido

            ' ultimaLinea keeps the index of the edited row. Clearing Linea and EstadoDetalle
            ' makes the next call append unless edit mode is set again.
            ultimaLinea = Me.Linea - 1
            Me.Linea = 0

            EstadoDetalle = 0
        Else

            ' The new row is added at the end, so its index is Count before the add. Rows(lin - 1)
            ' is therefore the row just added, and Lin numbers rows from 1.
            Dim lin As Integer = detVentas.Rows.Count + 1
            Dim NuevoRegistroDev As DataRow = detVentas.NewRow
            NuevoRegistroDev("Lin") = lin
            detVentas.Rows.Add(NuevoRegistroDev)
            detVentas.Rows(lin - 1)!Codigo = TextBox9.Text
            detVentas.Rows(lin - 1)!Descripcion = TextBox10.Text
            detVentas.Rows(lin - 1)!Cantidad = TxtMoneda3.Text
            detVentas.Rows(lin - 1)!precioventabruto = TxtMoneda4.Text
            detVentas.Rows(lin - 1)!precioventaneto = NewPrecioVtaNeto
            detVentas.Rows(lin - 1)!precioventalista = precioventalista
            detVentas.Rows(lin - 1)!Exenta = TxtMoneda5.Text
            detVentas.Rows(lin - 1)!Gravada = TxtMoneda6.Text
            detVentas.Rows(lin - 1)!Iva = newIva
            detVentas.Rows(lin - 1)!PorIva = PorIva
            detVentas.Rows(lin - 1)!PorDesc = porcDescLinea
            detVentas.Rows(lin - 1)!Descuento = DescuentoNomi
            detVentas.Rows(lin - 1)!DescuentoLinea = TxtMoneda29.Text
            detVentas.Rows(lin - 1)!UltimoCosto = TxtMoneda18.Text
            detVentas.Rows(lin - 1)!Costopromedio = TxtMoneda28.Text
            detVentas.Rows(lin - 1)!Eliminado = 0
            detVentas.Rows(lin - 1)!Porcencomi = TxtMoneda30.Text
            detVentas.Rows(lin - 1)!CodProducto = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(lin - 1)!CodMoneda = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(lin - 1)!LINEAPEDIDO = lineaPedido

            ' An appended line resets ultimaLinea to 0, which separates it from the edit path.
            ultimaLinea = 0
        End If


        ' These steps keep only the integer part of both values. A dot is swapped for a comma, and
        ' the text is cut at the first comma.
        precio = CDec(CStr(precio).Replace(".", ","))
        cantidad = CDec(CStr(cantidad).Replace(".", ","))

        ' With a comma decimal separator, 2,5 gives index 1 and "2". For 7 with no comma, the
        ' appended comma gives index 1, so the whole "7" is kept. The index is held as a String
        ' and converted back implicitly.
        Dim CantidadEntera3 As String = (CStr(cantidad) & ",").IndexOf(",")
        cantidad = CStr(cantidad).Substring(0, CantidadEntera3)

        Dim CantidadEntera4 As String = (CStr(precio) & ",").IndexOf(",")
        precio = CStr(precio).Substring(0, CantidadEntera4)


        ' Each product code typed in TextBox9 has its own pair of boxes receiving the integer
        ' values of TxtMoneda3 and TxtMoneda4. Codes with no branch leave every box unchanged.
        If TextBox9.Text = "38" Then
            TxtMoneda32.Text = CStr(precio)
            TxtMoneda70.Text = CStr(cantidad)
        End If


        If TextBox9.Text = "39" Then
            TxtMoneda33.Text = CStr(precio)
            TxtMoneda71.Text = CStr(cantidad)
        End If
        If TextBox9.Text = "40" Then
            TxtMoneda34.Text = CStr(precio)
            TxtMoneda72.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "41" Then
            TxtMoneda36.Text = CStr(precio)
            TxtMoneda73.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "42" Then
            TxtMoneda37.Text = CStr(precio)
            TxtMoneda74.Text = CStr(cantidad)
        End If
        If TextBox9.Text = "36" Then
            TxtMoneda38.Text = CStr(precio)
            TxtMoneda75.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "37" Then
            TxtMoneda39.Text = CStr(precio)
            TxtMoneda76.Text = CStr(cantidad)
        End If
        If TextBox9.Text = "43" Then
            TxtMoneda40.Text = CStr(precio)
            TxtMoneda77.Text = CStr(cantidad)
        End If
        If TextBox9.Text = "57" Then
            TxtMoneda42.Text = CStr(precio)
            TxtMoneda129.Text = CStr(cantidad)

        End If
        If TextBox9.Text = "58" Then
            TxtMoneda43.Text = CStr(precio)
            TxtMoneda130.Text = CStr(cantidad)

        End If

        If TextBox9.Text = "22" Then
            TxtMoneda44.Text = CStr(precio)
            TxtMoneda131.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "23" Then
            TxtMoneda45.Text = CStr(precio)
            TxtMoneda132.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "24" Then
            TxtMoneda46.Text = CStr(precio)
            TxtMoneda133.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "30" Then
            TxtMoneda47.Text = CStr(precio)
            TxtMoneda134.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "31" Then
            TxtMoneda48.Text = CStr(precio)
            TxtMoneda135.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "32" Then
            TxtMoneda49.Text = CStr(precio)
            TxtMoneda136.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "25" Then
            TxtMoneda53.Text = CStr(precio)
            TxtMoneda137.Text = CStr(cantidad)
        End If


        If TextBox9.Text = "26" Then
            TxtMoneda54.Text = CStr(precio)
            TxtMoneda138.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "27" Then
            TxtMoneda55.Text = CStr(precio)
            TxtMoneda139.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "28" Then
            TxtMoneda56.Text = CStr(precio)
            TxtMoneda140.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "29" Then
            TxtMoneda57.Text = CStr(precio)
            TxtMoneda141.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "33" Then

            TxtMoneda58.Text = CStr(precio)
            TxtMoneda142.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "34" Then

            TxtMoneda59.Text = CStr(precio)
            TxtMoneda143.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "35" Then

            TxtMoneda60.Text = CStr(precio)
            TxtMoneda144.Text = CStr(cantidad)
        End If


        If TextBox9.Text = "53" Then

            TxtMoneda67.Text = CStr(precio)
            TxtMoneda146.Text = CStr(cantidad)

        End If

        If TextBox9.Text = "56" Then
            TxtMoneda151.Text = CStr(precio)
            TxtMoneda152.Text = CStr(cantidad)
        End If


        If TextBox9.Text = "52" Then
            TxtMoneda62.Text = CStr(precio)
            TxtMoneda147.Text = CStr(cantidad)
        End If


        If TextBox9.Text = "54" Then
            TxtMoneda68.Text = CStr(precio)
            TxtMoneda148.Text = CStr(cantidad)
        End If


        If TextBox9.Text = "51" Then
            TxtMoneda66.Text = CStr(precio)
            TxtMoneda149.Text = CStr(cantidad)
        End If
        If TextBox9.Text = "10" Then
            TxtMoneda69.Text = CStr(precio)
            TxtMoneda150.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "65" Then
            TxtMoneda154.Text = CStr(precio)
            TxtMoneda155.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "66" Then
            TxtMoneda61.Text = CStr(precio)

            TxtMoneda155.Text = CStr(cantidad)
        End If
        If TextBox9.Text = "67" Then
            TxtMoneda156.Text = CStr(precio)
            TxtMoneda157.Text = CStr(cantidad)
        End If
        If TextBox9.Text = "68" Then
            TxtMoneda179.Text = CStr(precio)
            TxtMoneda180.Text = CStr(cantidad)
        End If

        If TextBox9.Text = "69" Then
            TxtMoneda181.Text = CStr(precio)
            TxtMoneda182.Text = CStr(cantidad)
        End If
        ' Totals are recomputed only after the row and the per-code boxes are updated, so they
        ' include this line.
        MakeTotales()
    End Sub



End Class

End Namespace

' Turns the line-entry fields of the Debitos2 form into one row of the detVentas table, then
' updates per-product summary boxes and totals. The method reads quantity, gross price, discount
' and several rate values from text boxes. It books the line amount as exempt or taxed and derives
' a net price and tax from it. It then replaces the row being edited or appends a new one. Form
' state drives the editing: EstadoDetalle = 2 with a 1-based Linea picks the row to replace, both
' are reset afterwards, and ultimaLinea records the result.
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reads and writes form-level state (Linea, EstadoDetalle, ultimaLinea, ultimocosto,
    ''' canDecimales, detVentas), so the result depends on what is set before the call; lineaPedido
    ''' goes unchanged into the row's LINEAPEDIDO column.
    ''' </summary>
    Private Sub MakeDataSet_Debitos(Optional ByVal lineaPedido As Integer = 0)

        ' Each Text converts to Decimal implicitly, so an empty or non-numeric box throws here,
        ' before any row or box is touched.
        Dim cantidad As Decimal = TxtMoneda3.Text
        Dim mPrecioBruto As Decimal = TxtMoneda4.Text
        Dim mPrecioNeto, mExenta, mGravada, mIva, mImpDescuento As Decimal
        Dim DescLinea As Decimal = TxtMoneda29.Text
        Dim mPrecioVenta As Decimal = TxtMoneda6.Text
        ' ultimocosto is a form field, not a local; it is written back to the same box after the
        ' calculation.
        ultimocosto = TxtMoneda18.Text
        Dim mcosto As Decimal = TxtMoneda28.Text
        Dim mPrecioLista5, mPrecioLista6 As Decimal
        Dim mPrecioLista1 As Decimal = TxtMoneda19.Text
        Dim mPrecioLista2 As Decimal = TxtMoneda20.Text
        Dim porcentajeIva, PorcentajeDescuento As Decimal
        Dim mPrecioLista3, mPrecioLista4 As Decimal
        mPrecioLista3 = 0
        mPrecioLista4 = TxtMoneda21.Text
        mPrecioLista5 = TxtMoneda22.Text
        mPrecioLista6 = TxtMoneda23.Text
        Dim posIva, posIva2 As String

        ' With Principal.CALCIVA = 1, a zero in TxtMoneda6 takes the pair from TxtMoneda19/20,
        ' otherwise from TxtMoneda22/23; any other CALCIVA uses the first pair. The first value
        ' acts as the tax percent, the second as the divisor of the net price.
        If Principal.CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                porcentajeIva = mPrecioLista1
                PorcentajeDescuento = mPrecioLista2
            Else
                porcentajeIva = mPrecioLista5
                PorcentajeDescuento = mPrecioLista6
            End If
        Else
            porcentajeIva = mPrecioLista1
            PorcentajeDescuento = mPrecioLista2
        End If

        ' Capped only from above; a negative discount passes through and raises the amounts.
        Dim PorcenDesc As Decimal = DescLinea
        If PorcenDesc > 100 Then
            PorcenDesc = 100
        End If

        ' MontoDesc is per unit and unrounded; ImpDescuento covers the whole quantity. For
        ' example, 2 units at 110 with 10% give 11 and 22.
        Dim MontoDesc, ImpDescuento As Decimal
        MontoDesc = (mPrecioBruto * PorcenDesc) / 100
        ImpDescuento = ((cantidad * mPrecioBruto) * PorcenDesc) / 100

        ' The line is exempt when the taxed box is zero and the discount is not a full 100, or
        ' when the divisor is zero. The second case keeps the division below from seeing zero. VB
        ' And/Or evaluate both sides, which causes no error here.
        If (TxtMoneda6.Text = 0 And DescLinea <> 100) Or PorcentajeDescuento = 0 Then

            ' The unit discount is rounded to canDecimales before it is subtracted, and the line
            ' total is rounded again, so the amount can differ from quantity times an unrounded
            ' net price.
            mExenta = System.Math.Round(cantidad * (mPrecioBruto - System.Math.Round((mPrecioBruto * PorcenDesc) / 100, canDecimales)), canDecimales)
            mGravada = 0
            mIva = 0


            ' mPrecioNeto still holds its default 0 here, so net becomes gross minus the unrounded
            ' unit discount.
            If mPrecioNeto = 0 Then
                mPrecioNeto = mPrecioBruto - MontoDesc
            End If

        Else

            mExenta = 0
            ' Same amount as in the exempt branch, booked as taxed instead.
            mGravada = System.Math.Round(cantidad * (mPrecioBruto - System.Math.Round((mPrecioBruto * PorcenDesc) / 100, canDecimales)), canDecimales)

            If mPrecioNeto = 0 Then
                mPrecioNeto = mPrecioBruto - MontoDesc
            End If

            ' Worked case: gross 110, discount 10, divisor 1.1, tax percent 10, quantity 2,
            ' canDecimales 0. Gravada = 2 × (110 − 11) = 198, net = 99 / 1.1 = 90, iva = 2 × 90 ×
            ' 10 / 100 = 18. Net and tax round to 2 places whatever canDecimales is.
            mPrecioNeto = System.Math.Round(mPrecioNeto / PorcentajeDescuento, 2)
            mIva = System.Math.Round(((cantidad * mPrecioNeto) * porcentajeIva) / 100, 2)
        End If

        ' Checking by name keeps the table from being added twice, which DataSet rejects with an
        ' exception.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If

        TxtMoneda18.Text = ultimocosto
        ' TxtMoneda6 was an input above and is overwritten here with the taxed amount. The row's
        ' Exenta and Gravada columns are read back from these boxes' Text, so they hold whatever
        ' TextoSQL left there.
        TxtMoneda5.TextoSQL(mExenta)
        TxtMoneda6.TextoSQL(mGravada)
        ' EstadoDetalle = 2 marks an edit. Linea is 1-based, so row Linea − 1 is overwritten in
        ' place and keeps its existing Lin.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1).Item("precioventaneto") = mPrecioNeto
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1).Item("Iva") = mIva
            detVentas.Rows(Linea - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Linea - 1).Item("PorIva") = porcentajeIva
            detVentas.Rows(Linea - 1).Item("PorDesc") = PorcenDesc
            detVentas.Rows(Linea - 1).Item("Descuento") = ImpDescuento
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Linea - 1).Item("Eliminado") = 0
            detVentas.Rows(Linea - 1).Item("Porcencomi") = TxtMoneda30.Text
            ' Product and currency codes come from two separate lookups that use the entered code
            ' in TextBox9 as CODIGOBARRA, scoped by Principal.EmpCodigo.
            detVentas.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1).Item("LINEAPEDIDO") = lineaPedido
            ultimaLinea = Linea
            ' Clearing Linea and EstadoDetalle leaves edit mode, so the next call appends unless
            ' the state is set again.
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Lin counts from 1 as count + 1; Rows.Add puts the new row last, so index n − 1
            ' reaches it. With 3 rows, the new one gets Lin 4 at index 3.
            Dim n As Integer = detVentas.Rows.Count + 1
            Dim r As DataRow
            r = detVentas.NewRow
            r("Lin") = n
            detVentas.Rows.Add(r)
            detVentas.Rows(n - 1).Item("Codigo") = TextBox9.Text
            detVentas.Rows(n - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(n - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(n - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(n - 1).Item("precioventaneto") = mPrecioNeto
            detVentas.Rows(n - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(n - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(n - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(n - 1).Item("Iva") = mIva
            detVentas.Rows(n - 1).Item("PorIva") = porcentajeIva
            detVentas.Rows(n - 1).Item("PorDesc") = PorcenDesc
            detVentas.Rows(n - 1).Item("Descuento") = ImpDescuento
            detVentas.Rows(n - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(n - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(n - 1).Item("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(n - 1).Item("Eliminado") = 0
            detVentas.Rows(n - 1).Item("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(n - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(n - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(n - 1).Item("LINEAPEDIDO") = lineaPedido
            ' ultimaLinea holds the 1-based line of the last edited row, or 0 after an append.
            ultimaLinea = 0
        End If

        ' From here cantidad and mPrecioBruto are cut to their integer part for the summary boxes;
        ' the row above already holds full values. Each step converts to String and back to
        ' Decimal, so the result follows the current culture's decimal separator.
        cantidad = CStr(cantidad).Replace(".", ",")
        mPrecioBruto = CStr(mPrecioBruto).Replace(".", ",")

        ' Appending a comma makes sure IndexOf finds one: "12" becomes "12," and gives 2, keeping
        ' every digit, while "3,5" gives 1 and keeps "3". The index is stored as a String and
        ' turned back into an Integer by Substring.
        posIva = CStr((CStr(mPrecioBruto) & ",").IndexOf(","))

        mPrecioBruto = CStr(mPrecioBruto).Substring(0, posIva)

        posIva2 = CStr((CStr(cantidad) & ",").IndexOf(","))

        cantidad = CStr(cantidad).Substring(0, posIva2)


        ' Each listed code in TextBox9 sends the integer quantity and price to its own pair of
        ' boxes. The checks are exact, independent string matches, and a code not listed leaves
        ' all these boxes unchanged.
        If TextBox9.Text = "38" Then
            TxtMoneda32.Text = cantidad
            TxtMoneda70.Text = mPrecioBruto
        End If

        If TextBox9.Text = "39" Then
            TxtMoneda33.Text = cantidad
            TxtMoneda71.Text = mPrecioBruto
        End If

        If TextBox9.Text = "40" Then
            TxtMoneda34.Text = cantidad
            TxtMoneda72.Text = mPrecioBruto
        End If

        If TextBox9.Text = "41" Then
            TxtMoneda36.Text = cantidad
            TxtMoneda73.Text = mPrecioBruto
        End If

        If TextBox9.Text = "42" Then
            TxtMoneda37.Text = cantidad
            TxtMoneda74.Text = mPrecioBruto
        End If

        If TextBox9.Text = "36" Then
            TxtMoneda38.Text = cantidad
            TxtMoneda75.Text = mPrecioBruto
        End If

        If TextBox9.Text = "37" Then
            TxtMoneda39.Text = cantidad
            TxtMoneda76.Text = mPrecioBruto
        End If

        If TextBox9.Text = "43" Then
            TxtMoneda40.Text = cantidad
            TxtMoneda77.Text = mPrecioBruto
        End If

        If TextBox9.Text = "57" Then
            TxtMoneda42.Text = cantidad
            TxtMoneda129.Text = mPrecioBruto
        End If

        If TextBox9.Text = "58" Then
            TxtMoneda43.Text = cantidad
            TxtMoneda130.Text = mPrecioBruto
        End If

        If TextBox9.Text = "22" Then
            TxtMoneda44.Text = cantidad
            TxtMoneda131.Text = mPrecioBruto
        End If

        If TextBox9.Text = "23" Then
            TxtMoneda45.Text = cantidad
            TxtMoneda132.Text = mPrecioBruto
        End If

        If TextBox9.Text = "24" Then
            TxtMoneda46.Text = cantidad
            TxtMoneda133.Text = mPrecioBruto
        End If

        If TextBox9.Text = "30" Then
            TxtMoneda47.Text = cantidad
            TxtMoneda134.Text = mPrecioBruto
        End If

        If TextBox9.Text = "31" Then
            TxtMoneda48.Text = cantidad
            TxtMoneda135.Text = mPrecioBruto
        End If

        If TextBox9.Text = "32" Then
            TxtMoneda49.Text = cantidad
            TxtMoneda136.Text = mPrecioBruto
        End If

        If TextBox9.Text = "25" Then
            TxtMoneda53.Text = cantidad
            TxtMoneda137.Text = mPrecioBruto
        End If

        If TextBox9.Text = "26" Then
            TxtMoneda54.Text = cantidad
            TxtMoneda138.Text = mPrecioBruto
        End If

        If TextBox9.Text = "27" Then
            TxtMoneda55.Text = cantidad
            TxtMoneda139.Text = mPrecioBruto
        End If

        If TextBox9.Text = "28" Then
            TxtMoneda56.Text = cantidad
            TxtMoneda140.Text = mPrecioBruto
        End If

        If TextBox9.Text = "29" Then
            TxtMoneda57.Text = cantidad
            TxtMoneda141.Text = mPrecioBruto
        End If

        If TextBox9.Text = "33" Then
            TxtMoneda58.Text = cantidad
            TxtMoneda142.Text = mPrecioBruto
        End If

        If TextBox9.Text = "34" Then
            TxtMoneda59.Text = cantidad
            TxtMoneda143.Text = mPrecioBruto
        End If

        If TextBox9.Text = "35" Then
            TxtMoneda60.Text = cantidad
            TxtMoneda144.Text = mPrecioBruto
        End If

        If TextBox9.Text = "53" Then
            TxtMoneda67.Text = cantidad
            TxtMoneda146.Text = mPrecioBruto
        End If

        If TextBox9.Text = "56" Then
            TxtMoneda151.Text = cantidad
            TxtMoneda152.Text = mPrecioBruto
        End If

        If TextBox9.Text = "52" Then
            TxtMoneda62.Text = cantidad
            TxtMoneda147.Text = mPrecioBruto
        End If

        If TextBox9.Text = "54" Then
            TxtMoneda68.Text = cantidad
            TxtMoneda148.Text = mPrecioBruto
        End If

        If TextBox9.Text = "51" Then
            TxtMoneda66.Text = cantidad
            TxtMoneda149.Text = mPrecioBruto
        End If

        If TextBox9.Text = "10" Then
            TxtMoneda69.Text = cantidad
            TxtMoneda150.Text = mPrecioBruto
        End If

        If TextBox9.Text = "65" Then
            TxtMoneda154.Text = cantidad
            TxtMoneda155.Text = mPrecioBruto
        End If

        If TextBox9.Text = "66" Then
            TxtMoneda61.Text = cantidad
            TxtMoneda155.Text = mPrecioBruto
        End If

        If TextBox9.Text = "67" Then
            TxtMoneda156.Text = cantidad
            TxtMoneda157.Text = mPrecioBruto
        End If

        If TextBox9.Text = "68" Then
            TxtMoneda179.Text = cantidad
            TxtMoneda180.Text = mPrecioBruto
        End If

        If TextBox9.Text = "69" Then
            TxtMoneda181.Text = cantidad
            TxtMoneda182.Text = mPrecioBruto
        End If

        ' Totals are recomputed last, after the row and the summary boxes hold their new values.
        MakeTotales()
    End Sub

End Class
End Namespace

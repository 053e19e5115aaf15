' Builds and fills the in-memory detail grid for this debit form. MakeTable defines the detVentas
' columns, and MakeDataSet turns the entry text boxes into one detail row. MakeDataSet splits the
' line amount into exempt or taxed, works out IVA, writes the amounts back into the boxes, and
' then either overwrites the row being edited or appends a new one. It finishes by calling
' MakeTotales. The detVentas, Linea, EstadoDetalle and ultimaLinea fields are shared with the rest
' of the partial class.
Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared As Object, so every call on it is late-bound. It must already hold an object with a
    ''' Tables collection before MakeDataSet runs.
    ''' </summary>
    Dim myDataSet As Object

    ''' <summary>
    ''' Replaces detVentas with a new empty table. The order of the Columns.Add calls, not the
    ''' column variable numbers, fixes each column's ordinal position. Most amounts are String
    ''' columns, so they keep whatever text or converted value is assigned.
    ''' </summary>
    Private Sub MakeTable()
        detVentas = New DataTable("detVentas")
        Dim column0 As New DataColumn("Lin", GetType(Int64))
        Dim column1 As New DataColumn("Codigo", GetType(String))
        Dim column2 As New DataColumn("CodProducto", GetType(Int64))
        Dim column3 As New DataColumn("Descripcion", GetType(String))
        Dim column4 As New DataColumn("Cantidad", GetType(String))
        Dim column5 As New DataColumn("DescuentoLinea", GetType(String))
        Dim column6 As New DataColumn("Exenta", GetType(String))
        Dim column7 As New DataColumn("Gravada", GetType(String))
        Dim column8 As New DataColumn("Iva", GetType(String))
        Dim column9 As New DataColumn("PorIva", GetType(String))
        Dim column10 As New DataColumn("PorDesc", GetType(String))
        Dim column11 As New DataColumn("Descuento", GetType(String))
        Dim column12 As New DataColumn("Eliminado", GetType(Short))
        Dim column13 As New DataColumn("UltimoCosto", GetType(String))
        Dim column14 As New DataColumn("CodMoneda", GetType(Int64))
        Dim column15 As New DataColumn("Precioventabruto", GetType(String))
        Dim column16 As New DataColumn("Precioventaneto", GetType(String))
        Dim column17 As New DataColumn("Precioventalista", GetType(String))
        Dim column18 As New DataColumn("Costopromedio", GetType(String))
        Dim column19 As New DataColumn("Porcencomi", GetType(String))
        Dim column21 As New DataColumn("LINEAPEDIDO", GetType(String))

        detVentas.Columns.Add(column0)
        detVentas.Columns.Add(column1)
        detVentas.Columns.Add(column3)
        detVentas.Columns.Add(column4)
        detVentas.Columns.Add(column15)
        detVentas.Columns.Add(column16)
        detVentas.Columns.Add(column17)
        detVentas.Columns.Add(column6)
        detVentas.Columns.Add(column7)
        detVentas.Columns.Add(column12)
        detVentas.Columns.Add(column2)
        detVentas.Columns.Add(column8)
        detVentas.Columns.Add(column9)
        detVentas.Columns.Add(column10)
        detVentas.Columns.Add(column18)
        detVentas.Columns.Add(column13)
        detVentas.Columns.Add(column5)
        detVentas.Columns.Add(column11)
        detVentas.Columns.Add(column14)
        detVentas.Columns.Add(column19)
        detVentas.Columns.Add(column21)
    End Sub
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)
        ' Box text is converted implicitly to Decimal here, so empty or non-numeric text in these
        ' boxes throws before any row is touched.
        Dim Cantidad As Decimal = TxtMoneda3.Text, precio As Decimal = TxtMoneda4.Text, exentaa As Decimal, gravadaa As Decimal, neto As Decimal, exentabruto As Decimal, gravadabruto As Decimal, iva As Decimal, _
              desc As Decimal, gravadacondesc As Decimal, Descuento As Decimal, subtotal As Decimal, porcdesc As Decimal, descuentolinea As Decimal, _
              neto1 As Decimal, ingresogravada As Decimal, ingresoexenta As Decimal, ingresopreciovendido As Decimal
        descuentolinea = TxtMoneda29.Text
        gravadacondesc = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        subtotal = TxtMoneda28.Text
        Dim ivaporcent As Decimal = TxtMoneda19.Text
        Dim precioventaneto As Decimal = TxtMoneda20.Text
        Dim precioventalista As Decimal

        Dim neto2 As Decimal
        ingresoexenta = TxtMoneda21.Text
        ingresogravada = TxtMoneda22.Text
        ingresopreciovendido = TxtMoneda23.Text


        ' With CALCIVA = 1 and a nonzero value in TxtMoneda6, the divisor neto2 comes from
        ' TxtMoneda23 and the percent from TxtMoneda22. Otherwise the divisor is TxtMoneda20 and
        ' the percent stays as read from TxtMoneda19.
        If Principal.CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                neto2 = precioventaneto
                ivaporcent = ivaporcent
            Else
                neto2 = ingresopreciovendido
                ivaporcent = ingresogravada
            End If
        Else
            neto2 = precioventaneto
            ivaporcent = ivaporcent
        End If
        porcdesc = descuentolinea
        ' The cap applies to desc, Descuento, PorDesc and the amounts below.
        If porcdesc > 100 Then porcdesc = 100
        desc = ((precio * porcdesc) / 100)
        Descuento = (((Cantidad * precio) * porcdesc) / 100)
        If TxtMoneda6.Text = 0 And descuentolinea <> 100 Or neto2 = 0 Then
            ' Rounds the unit discount first, then the line total. For example, precio 200, 10
            ' percent, Cantidad 3 and canDecimales 0 give 3 × (200 − 20) = 540.
            exentaa = Math.Round(Cantidad * (precio - Math.Round((precio * porcdesc) / 100, canDecimales)), canDecimales)
            gravadaa = 0
            iva = 0
            ' neto is a fresh local that starts at zero, so it becomes the discounted unit price.
            If neto = 0 Then
                neto = precio - desc
            End If

        Else
            exentaa = 0
            gravadaa = Math.Round(Cantidad * (precio - Math.Round((precio * porcdesc) / 100, canDecimales)), canDecimales)
            If neto = 0 Then
                neto = precio - desc
            End If
            ' Continuing the example, neto 180 with neto2 1.1 gives 163.64. With a 10 percent
            ' rate, iva = round(3 × 163.64 × 10 / 100, 2) = 49.09.
            neto = Math.Round(neto / neto2, 2)
            iva = Math.Round((Cantidad * neto * ivaporcent) / 100, 2)
        End If
        ' Attaches detVentas the first time only, so repeated calls do not add the table twice.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If
        TxtMoneda18.Text = ultimocosto
        ' TxtMoneda6 is overwritten here, after the checks at 73 and 89 have read its earlier
        ' value. The rows below read Exenta and Gravada back from these boxes.
        TxtMoneda5.TextoSQL(exentaa)
        TxtMoneda6.TextoSQL(gravadaa)
        ' EstadoDetalle 2 means an edit of an existing line. Linea is one-based, so row Linea − 1
        ' is updated in place and its Lin is kept.
        If EstadoDetalle = 2 Then

            detVentas.Rows(Me.Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Me.Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Me.Linea - 1)("Cantidad") = TxtMoneda3.Text
            ' Column name lookup in a DataTable is case-insensitive when only one column matches,
            ' so this reaches Precioventabruto.
            detVentas.Rows(Me.Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Me.Linea - 1)("precioventaneto") = neto
            ' Me. selects the form member rather than the unused local declared above.
            detVentas.Rows(Me.Linea - 1)("precioventalista") = Me.precioventalista
            detVentas.Rows(Me.Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Me.Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Me.Linea - 1)("Iva") = iva
            detVentas.Rows(Me.Linea - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Me.Linea - 1)("PorIva") = ivaporcent
            detVentas.Rows(Me.Linea - 1)("PorDesc") = porcdesc
            detVentas.Rows(Me.Linea - 1)("Descuento") = Descuento
            detVentas.Rows(Me.Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Me.Linea - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Me.Linea - 1)("Eliminado") = 0
            detVentas.Rows(Me.Linea - 1)("Porcencomi") = TxtMoneda30.Text
            ' Product and currency codes are both fetched by the barcode in TextBox9 and
            ' Principal.EmpCodigo, which takes two separate Validar_Tabla calls per line.
            detVentas.Rows(Me.Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Me.Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Me.Linea - 1)("LINEAPEDIDO") = lineaPedido
            ' Records which line was just edited, then clears Linea and EstadoDetalle so the next
            ' call appends unless edit mode is set again.
            ultimaLinea = Me.Linea
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            Dim pNewRow As DataRow
            ' Lin is count + 1, and the row is then addressed by position tl − 1. This relies on
            ' row positions matching Lin numbers.
            Dim tl As Integer = detVentas.Rows.Count + 1
            pNewRow = detVentas.NewRow
            pNewRow("Lin") = tl
            detVentas.Rows.Add(pNewRow)
            detVentas.Rows(tl - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(tl - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(tl - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(tl - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(tl - 1)("precioventaneto") = neto
            detVentas.Rows(tl - 1)("precioventalista") = Me.precioventalista
            detVentas.Rows(tl - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(tl - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(tl - 1)("Iva") = iva
            detVentas.Rows(tl - 1)("PorIva") = ivaporcent
            detVentas.Rows(tl - 1)("PorDesc") = porcdesc
            detVentas.Rows(tl - 1)("Descuento") = Descuento
            detVentas.Rows(tl - 1)("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(tl - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(tl - 1)("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(tl - 1)("Eliminado") = 0
            detVentas.Rows(tl - 1)("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(tl - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(tl - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(tl - 1)("LINEAPEDIDO") = lineaPedido
            ' Zero marks that the last action was an append rather than an edit.
            ultimaLinea = 0
        End If
        ' Runs after the row is in place, so it sees the new or edited line.
        Call MakeTotales()
    End Sub
End Class
End Namespace

' Handles the order-line entry fields of the order form and builds the in-memory table that holds
' the order lines. Validating the barcode looks up the product, fills its description, costs, tax,
' coefficient and discount, and converts the costs when the product's currency differs from the
' order's. Validating the quantity picks a price list by quantity range, then writes quantity
' times price into the exempt or taxed amount box depending on the tax rate. Validating the price
' repeats only that total. The handlers share dtDetalle, comision, canDecimales and the cost
' fields, and dtDetalle must be built by MakeTable before a barcode is validated, because the
' duplicate check reads its rows.
Namespace Stock
Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An empty barcode clears the line. Otherwise the product must be found by barcode and then
    ''' also be active before any field is filled.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim Cod As Long
        Dim Aux As DataTable
        Dim i As Integer

        If TextBox9.Text = "" Then
            limpiarDetalle()
        Else
            ' A result of 0 is taken to mean no product has this barcode for the current company.
            Cod = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            If Cod = 0 Then
                Mensaje("Producto no existe")
                limpiarDetalle()
                TextBox9.Focus()
            Else
                ' The active-flag condition is placed inside the column argument, so the same
                ' lookup matches only when the product is also active.
                If Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "PRODUCTOACTIVO = 1 AND CODPRODUCTO", Cod, Principal.EmpCodigo) = 0 Then
                    Mensaje("Producto inactivo")
                    limpiarDetalle()
                    TextBox9.Focus()
                Else
                    ' TextBox6's Tag is later used as the order currency, so the field is locked
                    ' once a product has been accepted against it.
                    TextBox6.ReadOnly = True
                    TextBox9.Tag = Cod
                    ' Only the first row of the product data is read, using the branch code held
                    ' in TextBox17.Tag.
                    Aux = sentPedidos.ProductosDatos(Cod, TextBox17.Tag)
                    TextBox10.Text = Aux.Rows(0).Item("DESPRODUCTO")
                    TextBox10.Tag = Aux.Rows(0).Item("CODMONEDA")
                    TxtMoneda18.TextoSQL(CStr(CDec(Aux.Rows(0).Item("ULTIMOCOSTO"))))
                    TxtMoneda28.TextoSQL(CStr(CDec(Aux.Rows(0).Item("COSTOPP"))))
                    TxtMoneda19.TextoSQL(CStr(CDec(Aux.Rows(0).Item("PORCENTAJEIVA"))))
                    TxtMoneda20.TextoSQL(CStr(CDec(Aux.Rows(0).Item("COHEFICIENTE"))))
                    TxtMoneda21.TextoSQL(CStr(CDec(Aux.Rows(0).Item("PORCENTAJEDESCUENTO"))))
                    TextBox19.Text = CStr(Aux.Rows(0).Item("NUMESTADO"))
                    ' The duplicate check compares the typed barcode with the Codigo column of
                    ' each existing line, and only applies when EstadoDetalle is 0. A repeat
                    ' clears the entry fields and returns before any currency conversion.
                    For i = 1 To dtDetalle.Rows.Count
                        If (dtDetalle.Rows(i - 1).Item("Codigo") = TextBox9.Text) And (EstadoDetalle = 0) Then
                            MsgBox("El producto " & Aux.Rows(0).Item("DESPRODUCTO") & "  ya fue ingresado")
                            TextBox9.Text = ""
                            TextBox10.Text = ""
                            TxtMoneda3.Text = ""
                            TxtMoneda29.Text = ""
                            TxtMoneda30.Text = ""
                            TxtMoneda4.Text = ""
                            TxtMoneda5.Text = ""
                            TxtMoneda6.Text = ""
                            TextBox9.Focus()
                            Exit Sub

                        End If

                    Next

                    ' These calls run before the conversions below, which divide by TxtMoneda1 and
                    ' multiply by TxtMoneda15.
                    CotizacionMonedaProducto()
                    DecimalCotizacionProducto()
                    codmoneda = TextBox6.Tag
                    ultimocosto = TxtMoneda18.Text
                    ' Costs are converted only when the product currency differs from the order
                    ' currency, and the result is rounded to 2 decimals; for example, a cost of 10
                    ' with TxtMoneda15 = 7000 and TxtMoneda1 = 1 becomes 70000.
                    If TextBox10.Tag <> TextBox6.Tag Then
                        ultimocosto = ((ultimocosto * CDec(TxtMoneda15.Text)) / CDec(TxtMoneda1.Text))
                        ultimocosto = Principal.funcion.Ajuste(ultimocosto, 2)
                        TxtMoneda18.TextoSQL(CStr(ultimocosto))
                    End If
                    costopro = TxtMoneda28.Text
                    ' costoproorigen keeps the average cost in the product's own currency, before
                    ' the conversion below can change costopro.
                    costoproorigen = TxtMoneda28.Text
                    If TextBox10.Tag <> TextBox6.Tag Then
                        costopro = ((costopro * CDec(TxtMoneda15.Text)) / CDec(TxtMoneda1.Text))
                        costopro = Principal.funcion.Ajuste(costopro, 2)
                        TxtMoneda28.TextoSQL(CStr(costopro))
                    End If
                    ' The commission field starts at the maximum comision, which
                    ' TxtMoneda30_Validated later uses as its upper limit.
                    TxtMoneda30.TextoSQL(CStr(comision))
                End If
            End If
        End If
    End Sub

    Private Sub pedidorepetido()

    End Sub

    ''' <summary>
    ''' A non-numeric entry is replaced by 0 first, so the CDec calls below always get a number. A
    ''' value outside 0–100 is kept, but focus returns to the field.
    ''' </summary>
    Private Sub TxtMoneda29_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda29.Validated
        If Not (IsNumeric(TxtMoneda29.Text)) Then
            Me.TxtMoneda29.TextoSQL(CStr(0))
        End If
        If CDec(TxtMoneda29.Text) < 0 Then
            Mensaje("Ingrese un descuento")
            TxtMoneda29.Focus()
        Else
            If CDec(TxtMoneda29.Text) > 100 Or CDec(TxtMoneda29.Text) < 0 Then
                Mensaje("Ingrese un descuento correcto (0 al 100)")
                TxtMoneda29.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The commission must lie between 0 and comision; a value outside that range is kept, with a
    ''' message and focus sent back.
    ''' </summary>
    Private Sub TxtMoneda30_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda30.Validated
        If Not (IsNumeric(TxtMoneda30.Text)) Then
            Me.TxtMoneda30.TextoSQL(CStr(0))
        End If
        If CDec(TxtMoneda30.Text) < 0 Then
            Mensaje("Ingrese un porcentaje correcto")
            TxtMoneda30.Focus()
        Else
            If CDec(TxtMoneda30.Text) > comision Then
                Mensaje("El porcentaje supera el maximo permitido")
                TxtMoneda30.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' The validation helper receives the save button, the field and its label, and returns a
    ''' message text, which is shown with Mensaje.
    ''' </summary>
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Mensaje(Principal.funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox21, Label39, "CODLISTA", "TIPOLISTA", "DESLISTA", "NUMLISTA", Principal.EmpCodigo))
        If cmdGrabar.Enabled Then Exit Sub
        If TextBox21.Tag = 0 Then Exit Sub
    End Sub


    ''' <summary>
    ''' This handler only acts while cmdGrabar is enabled. Blank quantity and price fields become 0,
    ''' and a blank list number resets the list code to 0.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated
        If Not cmdGrabar.Enabled Then Exit Sub
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.TextoSQL(CStr(0))
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.TextoSQL(CStr(0))
        End If
        If TextBox5.Text = "" Then
            TextBox5.Tag = 0
        End If
        Dim cantidad As String
        ' The quantity is rewritten as an invariant-culture number so it can be placed into SQL:
        ' "1.234,5" loses its dot, becomes "1234.5", and Val turns it back into the text 1234.5.
        cantidad = TxtMoneda3.Text
        cantidad = cantidad.Replace(".", "")
        cantidad = cantidad.Replace(",", ".")
        cantidad = Val(cantidad).ToString(System.Globalization.CultureInfo.InvariantCulture)
        ' If more than one price row for this product and branch has a quantity range that
        ' contains the quantity, the user picks a list in a search limited to lists assigned to
        ' the seller in TextBox7.Tag. Otherwise the single matching list code is fetched directly.
        If Principal.funcion.Cantidad_De_Registros("PRECIO WHERE CODSUCURSAL = " & TextBox17.Tag & " AND CODPRODUCTO = " & TextBox9.Tag & " " & " AND CODSUCURSAL = " & TextBox17.Tag & " AND " & cantidad & " BETWEEN CANTIDADDESDE AND CANTIDADHASTA") > 1 Then
            MdBuscador.Buscar_Tabla("TIPOLISTA TL INNER JOIN VENDEDORLISTAPRECIO VL ON TL.CODLISTA = VL.CODLISTA  " & _
              " INNER JOIN PRECIO PR ON PR.CODLISTA = TL.CODLISTA " & _
              " INNER JOIN PRODUCTOS P ON P.CODPRODUCTO = PR.CODPRODUCTO ", "TL.DESLISTA", "TL.CODLISTA", "TL.NUMLISTA", "Buscar Lista de Precios", " VL.CODVENDEDOR = " & TextBox7.Tag & " " & " AND PR.CODSUCURSAL = " & TextBox17.Tag & " " & " AND P.CODPRODUCTO = " & TextBox9.Tag & " " & " AND " & cantidad & " BETWEEN PR.CANTIDADDESDE AND PR.CANTIDADHASTA " & " AND TL.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of "0" means nothing was chosen, so the list fields are left unchanged.
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Val(MdBuscador.Campo_clave_tablas)
                TextBox5.Text = MdBuscador.Campo_numero_tablas
            End If

        Else
            TextBox5.Tag = Val(Principal.funcion.Validar_Tabla_Con_Rangos("CODLISTA", "PRECIO", "CODPRODUCTO = " & TextBox9.Tag & " AND CODSUCURSAL = " & TextBox17.Tag & " AND " & cantidad & " ", "CANTIDADDESDE AND CANTIDADHASTA"))
        End If
        ' With a list found, its number is shown and TextBox5_Validated runs directly. If that
        ' handler empties the list number, the totals are not computed. With no list, the line is
        ' cleared and the barcode field gets focus again.
        If TextBox5.Tag <> 0 Then
            TextBox5.Text = Principal.funcion.Descripcion_Tabla("NUMLISTA", "TIPOLISTA", "CODLISTA", TextBox5.Tag, Principal.EmpCodigo)
            TextBox5_Validated(Nothing, Nothing)
            If TextBox5.Text = "" Then Exit Sub
        Else
            Mensaje("La cantidad pedida no se encuentra dentro de ninguna lista para éste vendedor.")
            TextBox9.Focus()
            limpiarDetalle()
            Exit Sub
        End If
        ' A tax rate of 0 places quantity × price in the exempt box (TxtMoneda5) and zeroes the
        ' taxed box; otherwise the reverse. The amount is rounded to canDecimales, so 3 × 12.50
        ' gives 37.50.
        If TxtMoneda19.Text = 0 Then
            TxtMoneda5.TextoSQL(CStr(Principal.funcion.Ajuste((CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text)), canDecimales)))
            TxtMoneda6.Text = CStr(0)
        Else
            TxtMoneda5.Text = CStr(0)
            TxtMoneda6.TextoSQL(CStr(Principal.funcion.Ajuste((CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text)), canDecimales)))
        End If
    End Sub

    ''' <summary>
    ''' Editing the price recomputes the same exempt or taxed total as the quantity handler, but
    ''' does not look up the price list again.
    ''' </summary>
    Private Sub TxtMoneda4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda4.Validated
        If Not cmdGrabar.Enabled Then Exit Sub

        If TxtMoneda3.Text = "" Then
            TxtMoneda3.TextoSQL(CStr(0))
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.TextoSQL(CStr(0))
        End If
        If TxtMoneda19.Text = 0 Then
            TxtMoneda5.TextoSQL(CStr(Principal.funcion.Ajuste((CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text)), canDecimales)))
            TxtMoneda6.Text = CStr(0)
        Else
            TxtMoneda5.Text = CStr(0)
            TxtMoneda6.TextoSQL(CStr(Principal.funcion.Ajuste((CDec(TxtMoneda3.Text) * CDec(TxtMoneda4.Text)), canDecimales)))
        End If
    End Sub

    ''' <summary>
    ''' Each call replaces dtDetalle with a new, empty table. Column order follows the Add calls,
    ''' not the declarations. Most amount columns are stored as String; only Lin, CodProducto,
    ''' CodMoneda and CodLista are Int64, Eliminado is Int16 and CantidadAux is Decimal.
    ''' </summary>
    Private Sub MakeTable()
        dtDetalle = New DataTable("dtDetalle")

        Dim Lin As New DataColumn("Lin", GetType(System.Int64))
        Dim Codigo As New DataColumn("Codigo", GetType(System.String))
        Dim Codprod As New DataColumn("CodProducto", GetType(System.Int64))
        Dim Descripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim FECHAVCTO As New DataColumn("FECHAVCTO", GetType(System.String))
        Dim LOTE As New DataColumn("LOTE", GetType(System.String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim DescuentoLinea As New DataColumn("DescuentoLinea", GetType(System.String))
        Dim Exenta As New DataColumn("Exenta", GetType(System.String))
        Dim Gravada As New DataColumn("Gravada", GetType(System.String))
        Dim Iva As New DataColumn("Iva", GetType(System.String))
        Dim PorIva As New DataColumn("PorIva", GetType(System.String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(System.String))
        Dim Descuento As New DataColumn("Descuento", GetType(System.String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(System.Int16))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(System.String))
        Dim CodMoneda As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(System.String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(System.String))
        Dim Precioventalista As New DataColumn("Precioventalista", GetType(System.String))
        Dim Costopromedio As New DataColumn("Costopromedio", GetType(System.String))
        Dim Porcencomi As New DataColumn("Porcencomi", GetType(System.String))
        Dim Numlista As New DataColumn("Numlista", GetType(System.String))
        Dim CodLista As New DataColumn("CodLista", GetType(System.Int64))
        Dim CodigoProductoPromocion As New DataColumn("CodProductoPromocion", GetType(System.String))
        Dim CodSubCat As New DataColumn("CodSubCat", GetType(System.String))
        Dim CantidadAuxiliar As New DataColumn("CantidadAux", GetType(System.Decimal))
        Dim CodigoSubCategoriaPromociones As New DataColumn("CodSubCatPromocion", GetType(System.String))

        dtDetalle.Columns.Add(Lin)
        ' Codigo holds the barcode text, which is what the duplicate check in TextBox9_Validated
        ' compares against.
        dtDetalle.Columns.Add(Codigo)
        dtDetalle.Columns.Add(Descripcion)
        dtDetalle.Columns.Add(FECHAVCTO)
        dtDetalle.Columns.Add(LOTE)
        dtDetalle.Columns.Add(Cantidad)
        dtDetalle.Columns.Add(Precioventabruto)
        dtDetalle.Columns.Add(Precioventaneto)
        dtDetalle.Columns.Add(Precioventalista)
        dtDetalle.Columns.Add(Exenta)
        dtDetalle.Columns.Add(Gravada)
        dtDetalle.Columns.Add(Eliminado)
        dtDetalle.Columns.Add(Codprod)
        dtDetalle.Columns.Add(Iva)
        dtDetalle.Columns.Add(PorIva)
        dtDetalle.Columns.Add(PorDesc)
        dtDetalle.Columns.Add(Costopromedio)
        dtDetalle.Columns.Add(UltimoCosto)
        dtDetalle.Columns.Add(DescuentoLinea)
        dtDetalle.Columns.Add(Descuento)
        dtDetalle.Columns.Add(CodMoneda)
        dtDetalle.Columns.Add(Porcencomi)
        dtDetalle.Columns.Add(CodigoProductoPromocion)
        dtDetalle.Columns.Add(CodLista)
        dtDetalle.Columns.Add(Numlista)
        dtDetalle.Columns.Add(CodSubCat)
        dtDetalle.Columns.Add(CantidadAuxiliar)
        dtDetalle.Columns.Add(CodigoSubCategoriaPromociones)
    End Sub

End Class
End Namespace

' Rebuilds and extends the sale detail grid of the wholesale sales form. CargarDetalle reads
' detail rows from sentVentas, either replacing the grid (tipo 0) or adding to it (tipo 1). For
' each row it copies the values into the form's product-entry controls and then calls MakeDataSet.
' MakeDataSet reads those same controls back, works out net price, discount, tax and package text,
' and writes one row of detVentas. The controls, ClienteExento, Linea and EstadoDetalle carry the
' state between the two methods, so each row is loaded into the controls before MakeDataSet runs
' and cleared by limpiarDetalle afterwards. MakeTable defines the columns that MakeDataSet fills.
Imports TxtMoneda.TxtMoneda
Imports Funcion
Namespace Stock
Partial Public Class VentasMayoristas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' tipo 0 loads the detail for the document number in TextBox1 and rebuilds the grid from
    ''' scratch. Any other value loads by TextBox5.Tag in mode 1 and adds to the lines already in
    ''' detVentas, merging lines whose barcode already appears.
    ''' </summary>
    Sub CargarDetalle(Optional tipo As Integer = 0)
        Dim dtselVentas As DataTable
        If tipo = 0 Then 'muestra todo de la tabla detalle en la grilla
            limpiarDetalle()
            dtselVentas = sentVentas.DsRecorrerDetalle(Val(TextBox1.Text), 0)
            detVentas.Rows.Clear()
        Else
            dtselVentas = sentVentas.DsRecorrerDetalle(Val(TextBox5.Tag), 1)
        End If

        ' This Try has no Catch. If loading a row fails, the Finally block still rebinds the grid
        ' with the rows built so far, and then the exception propagates, which skips the focus
        ' call at the end.
        Try
            Dim i As Integer
            Dim x As Integer
            Dim cantienv As Decimal
            Dim cantidad As Decimal
            Dim cantidadrecorrido As Decimal
            Dim Precioventa As Decimal
            Dim cantidadminima As Decimal
            Dim preciobruto As Decimal
            Dim cantidadreso As Decimal
            Dim sede As Decimal

            For i = 0 To dtselVentas.Rows.Count - 1
                TextBox9.Tag = dtselVentas.Rows(i)("CODPRODUCTO")
                TextBox9.Text = dtselVentas.Rows(i)("CODIGOBARRA")
                TextBox10.Text = dtselVentas.Rows(i)("DESPRODUCTO")
                TextBox10.Tag = dtselVentas.Rows(i)("CODMONEDA")
                ' ClienteExento is form state that MakeDataSet reads again when choosing the tax
                ' divisor and rate.
                ClienteExento = dtselVentas.Rows(i)("CLIENTEEXENTO")
                DecimalProducto()
                CotizacionMonedaProducto()
                TxtMoneda19.TextoSQL(CStr(CDec(dtselVentas.Rows(i)("IVA"))))
                TxtMoneda20.TextoSQL(CStr(CDec(dtselVentas.Rows(i)("COHEFICIENTE"))))

                cantidadreso = CDec(dtselVentas.Rows(i)("CANTIDADBRUTA"))
                TxtMoneda33.TextoSQL(cantidadreso)
                cantidadminima = CDec(dtselVentas.Rows(i)("CANTIDADMINIMA"))
                TxtMoneda35.TextoSQL(cantidadminima)
                cantienv = CDec(dtselVentas.Rows(i)("CANTIDADENVASE"))
                ' Units per package reach MakeDataSet through TxtMoneda35.Tag, not through a text
                ' field.
                TxtMoneda35.Tag = cantienv
                cantidad = CDec(dtselVentas.Rows(i)("CANTIDAD"))
                TxtMoneda3.TextoSQL(cantidad)
                preciobruto = CDec(dtselVentas.Rows(i)("PRECIOVENTABRUTO"))
                TxtMoneda4.TextoSQL(preciobruto)

                TxtMoneda18.TextoSQL(CStr(CDec(dtselVentas.Rows(i)("COSTOULTIMO"))))
                TxtMoneda21.TextoSQL(CStr(CDec(dtselVentas.Rows(i)("DESC"))))
                precioventalista = CDec(dtselVentas.Rows(i)("PRECIOVENTALISTA"))
                TxtMoneda31.TextoSQL(CStr(CDec(dtselVentas.Rows(i)("COSTOPROMEDIO"))))

                If tipo = 1 Then
                    ' Every existing line with the same barcode is checked, and if several match,
                    ' the last one sets Linea. Example: an existing quantity of 3 plus an incoming
                    ' 2 gives 5. EstadoDetalle 2 then tells MakeDataSet to overwrite line Linea
                    ' instead of appending a new one.
                    For x = 0 To detVentas.Rows.Count - 1
                        If detVentas.Rows(x).Item("CODIGOBARRA") = dtselVentas.Rows(i)("CODIGOBARRA") Then
                            cantidadrecorrido = CDec(detVentas.Rows(x).Item("CANTIDAD")) + CDec(dtselVentas.Rows(i)("CANTIDAD"))
                            TxtMoneda3.TextoSQL(cantidadrecorrido)
                            ' Reading the value back from the control makes cantidad match what
                            ' the control holds after TextoSQL has formatted it.
                            cantidad = CDec(TxtMoneda3.Text)
                            EstadoDetalle = 2
                            Linea = x + 1
                        End If
                    Next
                    ' When the row's currency differs from TextBox6.Tag, the gross price is
                    ' converted through both exchange rates: 10 × 7000 / 5000 gives 14. A zero in
                    ' TxtMoneda1 raises a division error.
                    If Not (dtselVentas.Rows(i)("MONEDAPRESUPUESTO") = TextBox6.Tag) Then
                        Dim cotizacion As Decimal
                        cotizacion = CDec(TxtMoneda1.Text)
                        Precioventa = (CDec(dtselVentas.Rows(i)("PRECIOVENTABRUTO")) * CDec(dtselVentas.Rows(i)("COTIZACION"))) / cotizacion
                        TxtMoneda4.TextoSQL(CStr(Precioventa))
                        preciobruto = CDec(TxtMoneda4.Text)
                    End If
                End If

                ' The line total goes to the exempt field (TxtMoneda5) for an exempt client or a
                ' zero IVA rate, and otherwise to the taxed field (TxtMoneda6). MakeDataSet later
                ' tests TxtMoneda6 for "0" to take the matching branch. Example: 4 × 2.5 = 10
                ' lands in TxtMoneda5 when IVA is 0.
                If ClienteExento = 1 Then
                    TxtMoneda5.TextoSQL(CStr(Math.Round(preciobruto * cantidad, canDecimales)))
                    TxtMoneda6.Text = 0
                ElseIf dtselVentas.Rows(i)("IVA") = 0 Then
                    TxtMoneda5.TextoSQL(CStr(Math.Round(preciobruto * cantidad, canDecimales)))
                    TxtMoneda6.Text = 0
                Else
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(CStr(Math.Round(preciobruto * cantidad, canDecimales)))
                End If

                sede = dtselVentas.Rows(i)("SEDECO")
                MakeDataSet(sede)
                ' Clearing after each row keeps one row's values from carrying over into the next.
                limpiarDetalle()
            Next
        Finally
            ' This runs whether or not the loop failed.
            dtselVentas.Rows.Clear()

            MakeDataStyle()

            Try
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas

                    ' Moves the current cell to the first column of the last line.
                    Dim Ultimo As Integer = detVentas.Rows.Count - 1
                    Dim cordenada As Windows.Forms.DataGridCell = New DataGridCell(Ultimo, 0)
                    dgDetalle.CurrentCell = cordenada
                Else
                    ' With no lines, the grid's styles and data source are removed so it shows
                    ' empty.
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox(ex.ToString)

            End Try

        End Try
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Only Lin is numeric. Every other column is String, so the decimal values that MakeDataSet
    ''' assigns are stored as text.
    ''' </summary>
    Private Sub MakeTable()
        Me.detVentas = New DataTable("detVentas")

        Dim column1 As New DataColumn("Lin", GetType(Long))
        Dim column2 As New DataColumn("CodProducto", GetType(String))
        Dim column3 As New DataColumn("CodigoBarra", GetType(String))
        Dim column4 As New DataColumn("Descripcion", GetType(String))
        Dim column5 As New DataColumn("CodMonedaProducto", GetType(String))
        Dim column30 As New DataColumn("CantidadBruta", GetType(String))
        Dim column31 As New DataColumn("CantidadMinima", GetType(String))
        Dim column6 As New DataColumn("CantidadEnvase", GetType(String))
        Dim column7 As New DataColumn("Cantidad", GetType(String))
        Dim column8 As New DataColumn("Precioventabruto", GetType(String))
        Dim column9 As New DataColumn("Precioventaneto", GetType(String))
        Dim column32 As New DataColumn("Precioventalista", GetType(String))
        Dim column10 As New DataColumn("Costopromedio", GetType(String))
        Dim column11 As New DataColumn("UltimoCosto", GetType(String))
        Dim column12 As New DataColumn("PorIva", GetType(String))
        Dim column13 As New DataColumn("PorDesc", GetType(String))
        Dim column14 As New DataColumn("Porcencomi", GetType(String))
        Dim column15 As New DataColumn("Descuento", GetType(String))
        Dim column16 As New DataColumn("SEDECO", GetType(String))
        Dim column17 As New DataColumn("Exenta", GetType(String))
        Dim column18 As New DataColumn("Gravada", GetType(String))
        Dim column19 As New DataColumn("Iva", GetType(String))

        detVentas.Columns.Add(column1)
        detVentas.Columns.Add(column2)
        detVentas.Columns.Add(column3)
        detVentas.Columns.Add(column4)
        detVentas.Columns.Add(column5)
        detVentas.Columns.Add(column30)
        detVentas.Columns.Add(column31)
        detVentas.Columns.Add(column6)
        detVentas.Columns.Add(column7)
        detVentas.Columns.Add(column8)
        detVentas.Columns.Add(column9)
        detVentas.Columns.Add(column32)
        detVentas.Columns.Add(column10)
        detVentas.Columns.Add(column11)
        detVentas.Columns.Add(column12)
        detVentas.Columns.Add(column13)
        detVentas.Columns.Add(column14)
        detVentas.Columns.Add(column15)
        detVentas.Columns.Add(column16)
        detVentas.Columns.Add(column17)
        detVentas.Columns.Add(column18)
        detVentas.Columns.Add(column19)
    End Sub

    ''' <summary>
    ''' A nonzero sedeco replaces the discount in the net price and is stored in the SEDECO column
    ''' of an appended line.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal sedeco As Decimal = 0)
        Dim cantmin As Decimal = CDec(TxtMoneda35.Text)
        Dim cantienv As Decimal = TxtMoneda35.Tag
        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim cantidadreso As Decimal = CDec(TxtMoneda33.Text)

        ' When a minimum quantity is set, the quantity used for the discount and tax totals
        ' becomes minimum × units per package (2 × 12 = 24). The Cantidad column still stores
        ' TxtMoneda3.
        If cantmin > 0 Then
            cantidad = cantmin * cantienv
        End If
        Dim Precioventabruto As Decimal = CDec(TxtMoneda4.Text)
        'Precio Bruto = PrecioNeto+IVA 
        Dim iva As Decimal = CDec(TxtMoneda19.Text)
        Dim porciva As Decimal = CDec(TxtMoneda22.Text)
        Dim porciva1 As Decimal = CDec(TxtMoneda20.Text)
        Dim porciva2 As Decimal = CDec(TxtMoneda23.Text)
        Dim iva1 As Decimal = CDec(TxtMoneda17.Text)
        Dim iva2 As Decimal = CDec(TxtMoneda21.Text)

        Dim porcivamonto As Decimal
        Dim porcivaparabruto As Decimal

        ' Chooses a divisor (porcivamonto) that strips tax from the gross price and a percentage
        ' (porcivaparabruto) used to compute tax. With CALCIVA 1 the choice depends on whether the
        ' line is exempt (TxtMoneda6 is "0"). Otherwise TxtMoneda20 and TxtMoneda19, loaded from
        ' the row's coefficient and IVA, are used. An exempt client gets 0 for both.
        If Not ClienteExento = 1 Then
            If CDbl(Principal.CALCIVA) = 1 Then
                If TxtMoneda6.Text = "0" Then 'exenta
                    porcivamonto = porciva1
                    porcivaparabruto = iva
                Else
                    porcivamonto = porciva2
                    porcivaparabruto = porciva
                End If
            Else
                porcivamonto = porciva1
                porcivaparabruto = iva
            End If
        Else
            porcivamonto = 0
            porcivaparabruto = 0
        End If

        Dim PorcentajeDesc As Decimal

        ' CALCDESC 1 takes the discount percent from TxtMoneda17. Otherwise it comes from
        ' TxtMoneda21, which CargarDetalle fills from the row's DESC.
        If CDbl(Principal.CALCDESC) = 1 Then
            PorcentajeDesc = iva1
        Else
            PorcentajeDesc = iva2
        End If

        ' Example: a gross price of 100 at 10% gives desc 10 per unit, and with 3 units Totaldesc
        ' is 30.
        Dim desc As Decimal = (Precioventabruto * PorcentajeDesc / 100)
        Dim Totaldesc As Decimal = Math.Round(cantidad * Precioventabruto * PorcentajeDesc / 100, canDecimales)

        Dim Precioventaneto As Decimal
        ' A nonzero sedeco is spread over the quantity in TxtMoneda3 and added, instead of the
        ' discount being subtracted: sedeco 6 over 3 units adds 2. A zero quantity raises a
        ' division error here.
        If sedeco <> 0 Then
            Precioventaneto = Precioventabruto + (sedeco / CDec(TxtMoneda3.Text))
        Else
            Precioventaneto = Precioventabruto - desc
        End If


        Dim PrecioVentaNetotot As Decimal
        Dim PrecioVentaNetoivatot As Decimal
        Dim Ivatot As Decimal
        Dim ultimacosto As Decimal
        Dim costopromedio As Decimal
        Dim cotizacion, cotizacion2 As Decimal
        ' Both totals use the gross price; only the net price and the tax are derived. For a taxed
        ' line with coefficient 1.1 and rate 10, a gross price of 110 gives a net of 100 and, for
        ' 3 units, Ivatot 30. A non-exempt client with a zero coefficient raises a division error.
        If TxtMoneda6.Text = "0" Then 'es exenta
            PrecioVentaNetotot = Math.Round(cantidad * Precioventabruto, canDecimales)
            PrecioVentaNetoivatot = 0
            Ivatot = 0
        Else 'es gravada
            PrecioVentaNetoivatot = Math.Round(cantidad * Precioventabruto, canDecimales)
            PrecioVentaNetotot = 0
            If Not ClienteExento = 1 Then
                Precioventaneto = Precioventaneto / porcivamonto
            End If
            Ivatot = cantidad * Precioventaneto * porcivaparabruto / 100
        End If

        Precioventaneto = Math.Round(Precioventaneto, canDecimales)

        ' Blank cost fields become 0 so that the CDec calls below do not fail.
        If TxtMoneda18.Text = "" Then
            TxtMoneda18.Text = "0"
        End If
        If TxtMoneda31.Text = "" Then
            TxtMoneda31.Text = "0"
        End If
        ultimacosto = CDec(TxtMoneda18.Text)
        costopromedio = CDec(TxtMoneda31.Text)

        ' Costs in another currency are converted through TxtMoneda15 and TxtMoneda1. The last
        ' cost is rounded but the average cost is not.
        If TextBox10.Tag <> TextBox6.Tag Then
            cotizacion = CDec(TxtMoneda15.Text)
            cotizacion2 = CDec(TxtMoneda1.Text)

            TxtMoneda18.TextoSQL(CStr(Math.Round(ultimacosto * cotizacion / cotizacion2, canDecimales)))
            TxtMoneda31.TextoSQL(CStr(costopromedio * cotizacion / cotizacion2))
        End If

        ' The computed totals overwrite what CargarDetalle wrote into these fields.
        TxtMoneda5.TextoSQL(PrecioVentaNetotot)
        TxtMoneda6.TextoSQL(PrecioVentaNetoivatot)

        Dim strEnvase As String = ""
        Dim strTDC As String = ""

        If Not cmdGrabar.Enabled Then
            ' The package filter points at the line being merged, or else at the line about to
            ' be appended (Count + 1). The gift-card filter uses Linea, which is 0 unless an
            ' existing line is being merged.
            ' When cmdGrabar is enabled, both views keep whatever filter they already had.
            dtEnvase.DefaultView.RowFilter = "Lin = " & IIf(EstadoDetalle = 2, Linea, detVentas.Rows.Count + 1) & " and CodProducto = " & TextBox9.Tag
            dtTDJRegalo.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
        End If

        Dim x As Integer
        ' The package text lists each filtered package as "number = quantity x weight", separated
        ' by " - ", with the lot in parentheses when one is present.
        If dtEnvase.DefaultView.Count > 0 Then
            Dim peso As Decimal
            For x = 0 To dtEnvase.DefaultView.Count - 1
                If Not strEnvase.Equals("") Then strEnvase &= " - "
                strEnvase &= dtEnvase.DefaultView.Item(x)("NumEnvase") & " = " & dtEnvase.DefaultView.Item(x)("Cantidad") & " x " & dtEnvase.DefaultView.Item(x)("Peso")
                If dtEnvase.DefaultView.Item(x)("LOTE") <> "" Then strEnvase &= " (L= " & dtEnvase.DefaultView.Item(x)("LOTE") & ")"
            Next
            ' Clearing the filter here leaves the view unfiltered for whatever reads it next.
            dtEnvase.DefaultView.RowFilter = ""
            ' PP is the quantity per package: 24 units over 12 per package gives 2. Products that
            ' pass the weight checks below are first multiplied by PESOMAXIMO, so a PESOMAXIMO of
            ' 0.5 gives 1.
            If cantienv > 0 Then
                Dim unidad As Integer = 0
                Dim pesoproducto As Decimal

                ' Only 13-character barcodes get this lookup, and a nonzero result is treated as a
                ' match.
                If TextBox9.Text.Length = 13 Then
                    unidad = Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo & " AND PESOMAXIMO>0 AND ISNULL(PESABLE,0)=0 AND ISNULL(UNIDAD,0)=0 AND ACTUALIZARSTOCK=1 AND PRODUCTOACTIVO = 1")
                End If

                If Principal.funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo & " AND PESOMAXIMO > 0 AND ACTUALIZARSTOCK = 1 AND PRODUCTOACTIVO = 1 AND ISNULL(CODIGOBALANZA, '') <> '' AND ISNULL(UNIDAD,0) = 1") > 0 Then
                    banlong12 = 1
                Else
                    banlong12 = 0
                End If

                If (TextBox9.Text.Length = 12 And Principal.funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), Principal.EmpCodigo) = 0) Or banlong12 = 1 Or unidad <> 0 Then
                    pesoproducto = Principal.funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), Principal.EmpCodigo)
                    peso = (CDec(TxtMoneda3.Text) * pesoproducto) / cantienv
                Else
                    peso = CDec(TxtMoneda3.Text) / cantienv
                End If
            Else
                peso = 0
            End If

            ' PP is rounded to CANDECIMALESCANTIDAD places and shown only when positive.
            If peso > 0 Then
                strEnvase &= " - PP = " & Math.Round(peso, CInt(Principal.CANDECIMALESCANTIDAD))
            End If
        End If
        Dim y As Integer
        ' Gift card numbers are appended with no separator between them, and only while a filter
        ' is set.
        If dtTDJRegalo.DefaultView.Count > 0 Then
            For y = 0 To dtTDJRegalo.DefaultView.Count - 1
                If dtTDJRegalo.DefaultView.RowFilter <> "" Then
                    strTDC &= "TDJ = " & dtTDJRegalo.DefaultView.Item(y)("Numtarjeta")
                End If
            Next
            dtTDJRegalo.DefaultView.RowFilter = ""
        End If

        ' A merge overwrites line Linea, which is 1-based, and then resets Linea and EstadoDetalle
        ' so the next call appends. The SEDECO column of the merged line is left unchanged.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text & vbNewLine & strEnvase & strTDC
            detVentas.Rows(Linea - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Linea - 1)("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Linea - 1)("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(Linea - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text

            detVentas.Rows(Linea - 1)("precioventaneto") = Precioventaneto
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista

            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("PorIva") = porcivaparabruto
            detVentas.Rows(Linea - 1)("PorDesc") = PorcentajeDesc
            detVentas.Rows(Linea - 1)("Porcencomi") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1)("Descuento") = Totaldesc
            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = Ivatot
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim Filas As Integer
            ' Lin is the next position, and the row is then addressed as Filas - 1. This depends
            ' on rows being kept in Lin order with no gaps.
            Filas = detVentas.Rows.Count + 1

            Dim RowDeta As DataRow = detVentas.NewRow
            RowDeta("Lin") = Filas
            detVentas.Rows.Add(RowDeta)
            detVentas.Rows(Filas - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Filas - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Filas - 1)("Descripcion") = TextBox10.Text & vbNewLine & strEnvase & strTDC
            detVentas.Rows(Filas - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Filas - 1)("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Filas - 1)("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(Filas - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(Filas - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Filas - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Filas - 1)("precioventaneto") = Precioventaneto
            detVentas.Rows(Filas - 1)("precioventalista") = precioventalista

            detVentas.Rows(Filas - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Filas - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Filas - 1)("PorIva") = porcivaparabruto
            detVentas.Rows(Filas - 1)("PorDesc") = PorcentajeDesc
            detVentas.Rows(Filas - 1)("Porcencomi") = Principal.funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
            detVentas.Rows(Filas - 1)("Descuento") = Totaldesc
            detVentas.Rows(Filas - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Filas - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Filas - 1)("Iva") = Ivatot
            If sedeco <> 0 Then
                detVentas.Rows(Filas - 1)("SEDECO") = sedeco
            Else
                detVentas.Rows(Filas - 1)("SEDECO") = 0
            End If
        End If
        ' This runs after every add or merge.
        MakeTotales()

    End Sub

End Class
End Namespace

' Loads the line items of a retail sale into the in-memory detVentas table that backs the
' dgDetalle grid. CargarDetalle fetches detail rows through sentVentas, copies each row into the
' form's entry controls, hands it to MakeDataSet, and then empties the controls before the next
' row. MakeTable defines the grid's columns. MakeDataSet_ turns the values in the entry controls
' into one line: it computes quantity, net price, discount, exempt and taxed amounts and tax, then
' either appends the line or overwrites the line at Linea when EstadoDetalle is 2. The controls,
' detVentas, dtEnvase, Linea and EstadoDetalle are shared form state, so the controls must be
' filled before a line is built.
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms.DataGridColumnStyle
Imports System.Data.SqlClient

Imports SentVentas

Imports vb = Microsoft.VisualBasic


Namespace Stock
Partial Public Class VentasMinoristasCaja
    Inherits System.Windows.Forms.Form

#Region "Funciones Globales Ventas"

    ''' <summary>
    ''' With tipo 0 it reloads the whole detail of the sale numbered in TextBox1 and replaces
    ''' detVentas. Any other tipo reads with mode 1 from the key in TextBox5.Tag and keeps the
    ''' existing lines, but only tipo 1 merges lines and converts currencies. The loop has no Catch,
    ''' so an exception still runs the Finally block and then propagates, skipping the focus change.
    ''' </summary>
    Public Sub CargarDetalle(Optional ByVal tipo As Integer = 0)
        Dim dt As DataTable
        Dim i, j As Integer
        Dim ppdp As Decimal

        Dim pre As Decimal
        Dim pneto As Decimal
        Dim cotiz, cotiz0 As Decimal

        If tipo = 0 Then
            Call limpiarDetalle()
            dt = sentVentas.DsRecorrerDetalle(Val(TextBox1.Text), 0)
            detVentas.Rows.Clear()
        Else
            dt = sentVentas.DsRecorrerDetalle(Val(TextBox5.Tag), 1)
        End If

        Try
            For i = 0 To dt.Rows.Count - 1
                ' The row's fields go into the entry controls because the line builder reads its
                ' inputs from those controls, not from dt.
                TextBox9.Tag = dt.Rows(i)("CODPRODUCTO")
                TextBox9.Text = dt.Rows(i)("CODIGOBARRA")
                TextBox10.Text = dt.Rows(i)("DESPRODUCTO")
                TextBox10.Tag = dt.Rows(i)("CODMONEDA")
                'Verifica si el cliente es exento
                ClienteExento = dt.Rows(i)("CLIENTEEXENTO")

                DecimalProducto()
                CotizacionMonedaProducto()

                TxtMoneda19.TextoSQL(CDec(dt.Rows(i)("IVA")))
                TxtMoneda20.TextoSQL(CDec(dt.Rows(i)("COHEFICIENTE")))

                ' cotiz is reused as a scratch value for quantities; after this block it holds
                ' CANTIDAD, which the amount split below multiplies by the price.
                cotiz = dt.Rows(i)("CANTIDADBRUTA")
                TxtMoneda33.TextoSQL(cotiz)
                cotiz = dt.Rows(i)("CANTIDADMINIMA")
                TxtMoneda35.TextoSQL(cotiz)
                cotiz = dt.Rows(i)("CANTIDADENVASE")
                TxtMoneda35.Tag = cotiz

                cotiz = dt.Rows(i)("CANTIDAD")
                TxtMoneda3.TextoSQL(cotiz)

                pre = dt.Rows(i)("PRECIOVENTABRUTO")
                TxtMoneda4.TextoSQL(pre)
                TxtMoneda18.TextoSQL(CDec(dt.Rows(i)("COSTOULTIMO")))
                TxtMoneda21.TextoSQL(CDec(dt.Rows(i)("DESC")))
                precioventalista = CDec(dt.Rows(i)("PRECIOVENTALISTA"))
                TxtMoneda31.TextoSQL(CDec(dt.Rows(i)("COSTOPROMEDIO")))

                If tipo = 1 Then
                    ' Merging: a line already in detVentas with the same bar code gets both
                    ' quantities summed, e.g. 3 existing plus 2 loaded gives 5. EstadoDetalle 2
                    ' with the 1-based Linea makes the line builder overwrite that line instead of
                    ' appending a new one. If several lines match, the last one wins.
                    For j = 0 To detVentas.Rows.Count - 1
                        If detVentas.Rows(j)("CODIGOBARRA") = dt.Rows(i)("CODIGOBARRA") Then
                            cotiz0 = CDec(detVentas.Rows(j)("CANTIDAD"))
                            cotiz = CDec(dt.Rows(i)("CANTIDAD"))
                            TxtMoneda3.TextoSQL(cotiz0 + cotiz)
                            cotiz = TxtMoneda3.Text
                            EstadoDetalle = 2
                            Linea = j + 1
                        End If
                    Next

                    ' Price conversion: the gross price times the row's COTIZACION, divided by the
                    ' sale rate in TxtMoneda1, e.g. 10 × 7000 / 1 gives 70000.
                    If Not dt.Rows(i)("MONEDAPRESUPUESTO") = TextBox6.Tag Then 'Si la moneda del producto es diferente a la de la venta
                        cotiz0 = TxtMoneda1.Text
                        pneto = (CDec(dt.Rows(i)("PRECIOVENTABRUTO")) * CDec(dt.Rows(i)("COTIZACION"))) / cotiz0
                        TxtMoneda4.TextoSQL(pneto) : pre = TxtMoneda4.Text
                    End If
                End If

                ' The line amount (price × quantity, rounded to canDecimales) goes to either
                ' TxtMoneda5 (exempt) or TxtMoneda6 (taxed), and the other is set to 0. A client
                ' with ClienteExento equal to 1 always gets the exempt split, whatever the
                ' product's IVA.
                If ClienteExento <> 1 Then
                    If dt.Rows(i)("IVA") = 0 Then
                        'Solo venta exenta
                        TxtMoneda5.TextoSQL(Math.Round(pre * cotiz, canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        'Solo venta gravada
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(pre * cotiz, canDecimales))
                    End If
                Else
                    'Solo venta exenta
                    TxtMoneda5.TextoSQL(Math.Round(pre * cotiz, canDecimales))
                    TxtMoneda6.Text = 0
                End If

                ' SEDECO is passed on with the row. limpiarDetalle then empties the controls so
                ' that no values carry into the next row.
                ppdp = dt.Rows(i)("SEDECO")
                MakeDataSet(ppdp)
                limpiarDetalle()
            Next
        Finally
            ' Runs even when the loop throws; the source rows are discarded once they have been
            ' copied.
            dt.Rows.Clear()

            MakeDataStyle()

            Try
                ' With lines present, the grid is bound and the cursor is placed on the last
                ' line's first column. With none, the styles and the data source are removed so
                ' that an empty grid shows.
                If detVentas.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detVentas
                    Dim currentCell As New DataGridCell(detVentas.Rows.Count - 1, 0)
                    dgDetalle.CurrentCell = currentCell
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                ' Binding errors are only shown to the user and are not rethrown.
                vb.MsgBox(ex.ToString)
            End Try

        End Try
        Me.cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Replaces detVentas with a new empty table, discarding any earlier lines. Lin is the only
    ''' numeric column; every other column holds its values as strings, so totals and sorting have
    ''' to convert them. The order of the Add calls fixes the column ordinals.
    ''' </summary>
    Private Sub MakeTable()
        detVentas = New DataTable("detVentas")

        Dim Col0 As New DataColumn("Lin", GetType(System.Int64))
        Dim Col1 As New DataColumn("CodProducto", GetType(System.String))
        Dim Col2 As New DataColumn("CodigoBarra", GetType(System.String))
        Dim Col3 As New DataColumn("Descripcion", GetType(System.String))
        Dim Col33 As New DataColumn("CodMonedaProducto", GetType(System.String))
        Dim Col30 As New DataColumn("CantidadBruta", GetType(System.String))
        Dim Col31 As New DataColumn("CantidadMinima", GetType(System.String))
        Dim Col32 As New DataColumn("CantidadEnvase", GetType(System.String))
        Dim Col4 As New DataColumn("Cantidad", GetType(System.String))
        Dim Col5 As New DataColumn("Precioventabruto", GetType(System.String))
        Dim Col14 As New DataColumn("Precioventaneto", GetType(System.String))
        Dim Col15 As New DataColumn("Precioventalista", GetType(System.String))
        Dim Col6 As New DataColumn("Costopromedio", GetType(System.String))
        Dim Col7 As New DataColumn("UltimoCosto", GetType(System.String))
        Dim Col8 As New DataColumn("PorIva", GetType(System.String))
        Dim Col22 As New DataColumn("PorDesc", GetType(System.String))
        Dim Col24 As New DataColumn("Porcencomi", GetType(System.String))
        Dim Col9 As New DataColumn("Descuento", GetType(System.String))
        Dim Col28 As New DataColumn("SEDECO", GetType(System.String))
        Dim Col23 As New DataColumn("Exenta", GetType(System.String))
        Dim Col13 As New DataColumn("Gravada", GetType(System.String))
        Dim Col19 As New DataColumn("Iva", GetType(System.String))

        detVentas.Columns.Add(Col0) ' 0
        detVentas.Columns.Add(Col1) ' 1
        detVentas.Columns.Add(Col2) ' 2
        detVentas.Columns.Add(Col3) ' 3
        detVentas.Columns.Add(Col33)
        detVentas.Columns.Add(Col30)
        detVentas.Columns.Add(Col31)
        detVentas.Columns.Add(Col32)
        detVentas.Columns.Add(Col4)
        detVentas.Columns.Add(Col5)
        detVentas.Columns.Add(Col14)
        detVentas.Columns.Add(Col15)
        detVentas.Columns.Add(Col6)
        detVentas.Columns.Add(Col7)
        detVentas.Columns.Add(Col8)
        detVentas.Columns.Add(Col22)
        detVentas.Columns.Add(Col24)
        detVentas.Columns.Add(Col9)
        detVentas.Columns.Add(Col28)
        detVentas.Columns.Add(Col23)
        detVentas.Columns.Add(Col13)
        detVentas.Columns.Add(Col19)
    End Sub

    ''' <summary>
    ''' Builds one detail line from the entry controls and either overwrites line Linea (when
    ''' EstadoDetalle is 2) or appends a new line, then calls MakeTotales. A nonzero sedeco replaces
    ''' the discount in the net price and is stored on appended lines.
    ''' </summary>
    Private Sub MakeDataSet_(Optional ByVal sedeco As Decimal = 0)
        Dim canenv, nc, H_cantidad, H_CantidadTotal As Decimal
        Dim H_neto, H_bruto As Decimal
        Dim H_Exen, H_Grav As Decimal
        Dim H_Costo, H_CostoP As Decimal
        Dim H_Desc, H_DescPor As Decimal
        Dim H_iva, paiva, ponDesc, pdesc As Decimal
        Dim cd As Decimal
        Dim cc As Decimal
        Dim ci As Decimal
        Dim di As Decimal
        Dim psave, dsave As Decimal
        Dim i As Integer
        Dim fila As Integer

        Dim cotiz1, cotiz2 As Decimal

        canenv = TxtMoneda35.Text
        nc = TxtMoneda35.Tag
        H_cantidad = TxtMoneda3.Text
        H_CantidadTotal = TxtMoneda33.Text

        ' Example: CantidadMinima 2 and CantidadEnvase 5 give 10; when CantidadMinima is 0 or
        ' less, the typed quantity is kept. Only the amounts use H_cantidad, while the stored
        ' Cantidad column still takes TxtMoneda3.
        If (canenv > 0) Then H_cantidad = (canenv * nc) 'CANTIDADENVASE * CANTIDADMINIMA (ENVASE)

        'H_neto y H_bruto
        H_bruto = TxtMoneda4.Text
        paiva = TxtMoneda19.Text
        cc = TxtMoneda22.Text
        ci = TxtMoneda20.Text
        di = TxtMoneda23.Text
        cd = TxtMoneda17.Text
        pdesc = TxtMoneda21.Text

        ' H_iva later divides the net price of taxed lines, and H_DescPor is the tax percentage
        ' stored as PorIva. With CALCIVA 1 and a taxed line, they come from TxtMoneda23 and
        ' TxtMoneda22; otherwise they come from the product's COHEFICIENTE and IVA. An exempt
        ' client gets 0 for both.
        If ClienteExento <> 1 Then
            If CALCIVA = 1 Then  'Precio antes del Iva
                If TxtMoneda6.Text = "0" Then 'IVA 0
                    H_iva = ci : H_DescPor = paiva
                Else
                    H_iva = di
                    H_DescPor = cc
                End If
            Else  'Precio con Iva
                H_iva = ci : H_DescPor = paiva
            End If
        Else
            H_iva = 0 : H_DescPor = 0
        End If

        If CALCDESC = 1 Then ponDesc = cd Else ponDesc = pdesc

        H_Desc = (H_bruto * ponDesc) / 100 'Descuento
        ' Example: price 1000, 10% and quantity 2 give a unit discount of 100 and a line discount
        ' (stored as Descuento) of 200. The next line sets the net price: a nonzero sedeco adds
        ' its per-unit share and ignores the discount, e.g. 1000 + 300 / 3 = 1100. A zero in
        ' TxtMoneda3 makes that division fail.
        H_Costo = Math.Round((H_cantidad * H_bruto * ponDesc) / 100, canDecimales)

        'CALCULAR SI CORRESPONDE SEDECO
        If sedeco <> 0 Then H_neto = H_bruto + (sedeco / CDec(TxtMoneda3.Text)) Else H_neto = H_bruto - H_Desc

        '********************

        If (TxtMoneda6.Text = "0") Then 'IVA 0 - EXENTA
            ' The exempt and taxed amounts are quantity times gross price, so the discount affects
            ' only the net price and the tax.
            H_Exen = Math.Round(H_cantidad * H_bruto, canDecimales)
            H_Grav = 0
            H_CostoP = 0

        Else
            H_Exen = 0
            H_Grav = Math.Round(H_cantidad * H_bruto, canDecimales)
            ' Taxed line example: 1100 / 1.1 gives a net of 1000, and the tax is 2 × 1000 × 10 /
            ' 100 = 200, stored as Iva.
            If ClienteExento <> 1 Then H_neto = H_neto / H_iva
            H_CostoP = (H_cantidad * H_neto * H_DescPor) / 100
        End If

        H_neto = Math.Round(H_neto, canDecimales)

        ' Empty cost fields become "0" so that the Decimal conversions below do not fail.
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda31.Text = "" Then TxtMoneda31.Text = "0"

        psave = TxtMoneda18.Text
        dsave = TxtMoneda31.Text

        ' When the product currency in TextBox10.Tag differs from the sale currency in
        ' TextBox6.Tag, both costs are converted by TxtMoneda15 / TxtMoneda1, e.g. 5 × 7000 / 1 =
        ' 35000. Only the last cost is rounded.
        If TextBox10.Tag <> TextBox6.Tag Then 'MONEDA DEL COSTO PRECIO
            cotiz1 = TxtMoneda15.Text : cotiz2 = TxtMoneda1.Text
            TxtMoneda18.TextoSQL(Math.Round((psave * cotiz1) / cotiz2, canDecimales))
            TxtMoneda31.TextoSQL((dsave * cotiz1) / cotiz2)
        End If

        ' The exempt and taxed controls are overwritten with the recomputed amounts, which the
        ' line stores below.
        TxtMoneda5.TextoSQL(H_Exen)
        TxtMoneda6.TextoSQL(H_Grav)

        Dim CodEnv, CodIns As String

        CodEnv = "" : CodIns = ""

        ' Only an update narrows dtEnvase to this line and product; otherwise the view keeps
        ' whatever filter it already has.
        If cmdGrabar.Enabled And EstadoDetalle = 2 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
        End If

        ' Each container row adds "NumEnvase = Cantidad x Peso", plus " (L= lot)" when it has a
        ' lot, joined by " - ", e.g. "E1 = 2 x 1.5 - E2 = 1 x 3 (L= A7)". The text is placed under
        ' the description.
        If dtEnvase.DefaultView.Count > 0 Then
            For i = 0 To dtEnvase.DefaultView.Count - 1 Step 1
                If Not CodEnv.Equals("") Then CodEnv = CodEnv & " - "

                CodEnv = CodEnv & dtEnvase.DefaultView(i)("NumEnvase") & " = " & dtEnvase.DefaultView(i)("Cantidad") & " x " & dtEnvase.DefaultView(i)("Peso")
                If dtEnvase.DefaultView(i)("LOTE") <> "" Then CodEnv = CodEnv & " (L= " & dtEnvase.DefaultView(i)("LOTE") & ")"
            Next

            ' The filter is cleared only in this branch, after the view has been read.
            dtEnvase.DefaultView.RowFilter = ""

            'CALCULAR SI EL PRODUCTO ES PESABLE Y EXISTE EN BALANZA
            If nc > 0 Then
                ' ci and cd are reused here as scratch values, which is possible because H_iva and
                ' ponDesc already hold their earlier values.
                If (funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PESOMAXIMO > 0 AND ACTUALIZARSTOCK = 1 AND PRODUCTOACTIVO = 1 AND ISNULL(CODIGOBALANZA, '') <> '' AND ISNULL(UNIDAD,0) = 1")) > 0 Then
                    banlong12 = 1
                Else
                    banlong12 = 0
                End If

                ' cd is the value per container. For a 12-character code of a product whose
                ' PESABLE is 0, or when banlong12 is 1, it is quantity × PESOMAXIMO / container
                ' count; otherwise it is quantity / container count, e.g. 6 / 3 = 2.
                If (TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) = 0) Or (banlong12 = 1) Then
                    ci = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo)
                    cd = (CDec(TxtMoneda3.Text) * ci) / nc
                Else
                    cd = CDec(TxtMoneda3.Text) / nc
                End If
            Else
                cd = 0
            End If

            ' PP is shown only when positive, rounded to CANDECIMALESCANTIDAD digits.
            If cd > 0 Then CodEnv = CodEnv & " - PP = " & Math.Round(cd, CInt(CANDECIMALESCANTIDAD))
        End If

        ' Linea is 1-based, hence Linea - 1. Linea and EstadoDetalle go back to 0 afterwards so
        ' that the next call appends. An updated line keeps its SEDECO value, and Porcencomi is
        ' looked up again for every line.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1).Item("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text & vb.vbCrLf & CodEnv

            detVentas.Rows(Linea - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Linea - 1).Item("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Linea - 1).Item("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(Linea - 1).Item("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1).Item("precioventaneto") = H_neto
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("PorIva") = H_DescPor
            detVentas.Rows(Linea - 1).Item("PorDesc") = ponDesc
            detVentas.Rows(Linea - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(Linea - 1).Item("Descuento") = H_Costo
            detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1).Item("Iva") = H_CostoP
            Linea = 0
            EstadoDetalle = 0
        Else
            ' Lin is the line count plus one. Rows.Add appends at the end, so the new row is at
            ' index fila - 1, where its fields are filled.
            fila = detVentas.Rows.Count + 1

            Dim NewRow As System.Data.DataRow = detVentas.NewRow()
            NewRow("Lin") = fila
            detVentas.Rows.Add(NewRow)

            detVentas.Rows(fila - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(fila - 1).Item("CodigoBarra") = TextBox9.Text
            detVentas.Rows(fila - 1).Item("Descripcion") = TextBox10.Text & vb.vbCrLf & CodEnv

            detVentas.Rows(fila - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(fila - 1).Item("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(fila - 1).Item("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(fila - 1).Item("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(fila - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(fila - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(fila - 1).Item("precioventaneto") = H_neto
            detVentas.Rows(fila - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(fila - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(fila - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(fila - 1).Item("PorIva") = H_DescPor
            detVentas.Rows(fila - 1).Item("PorDesc") = ponDesc
            detVentas.Rows(fila - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(fila - 1).Item("Descuento") = H_Costo
            detVentas.Rows(fila - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(fila - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(fila - 1).Item("Iva") = H_CostoP

            ' Appended lines store sedeco, or 0 when there is none.
            If Not sedeco = 0 Then detVentas.Rows(fila - 1).Item("SEDECO") = sedeco Else detVentas.Rows(fila - 1).Item("SEDECO") = 0
        End If

        ' MakeTotales runs after every added or updated line.
        Call MakeTotales()
    End Sub

#End Region
End Class
End Namespace

' Manages the detail lines of a sale. A product line is placed in the entry controls, MakeDataSet
' turns it into a row of the in-memory detVentas table and recomputes totals, and MakeDataStyle
' binds that table to the dgDetalle grid. CargarDetalle replays stored lines one row at a time
' through those same entry controls, taken either from the sale itself or from a budget chosen in
' TextBox5, so loaded lines get the same pricing and tax arithmetic as typed ones. Shared form
' state connects the steps: EstadoDetalle and Linea tell MakeDataSet whether to overwrite an
' existing row, while ClienteExento, CALCIVA, CALCDESC and canDecimales choose the arithmetic.
' detVentas must already have been built by MakeTable before any of this runs.
Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Namespace Stock
Partial Public Class VentasSalon
    Inherits Form

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        Dim label As New Label

        ' Looks up the typed budget number, restricted to the selected client (TextBox2.Tag),
        ' voucher type (TextBox8.Tag), state 0 and the current company, and shows whatever message
        ' the helper returns in the popup; the check below reads TextBox5.Tag as the budget code
        ' the lookup produced.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdAceptarPresupuesto, TextBox5, label, "CODPRESUPUESTO", "PRESUPUESTOVENTAS WHERE CODCLIENTE = " & Val(TextBox2.Tag) & " AND CODCOMPROBANTE = " & Val(TextBox8.Tag) & " AND ESTADO = 0 AND NUMPRESUPUESTO = " & Val(TextBox5.Text) & " AND CODEMPRESA = " & EmpCodigo & " --", "FECHAPRESUPUESTO", "NUMORDENCOMPRA", EmpCodigo), WinPopup1)

        ' A budget already linked in VENTASPRESUPUESTO is rejected, and Tag, text and focus are
        ' reset so the user must enter a different one.
        If TextBox5.Tag > 0 Then
            If funcion.Validar_Tabla_Sin_Empresa("CODPRESUPUESTO", "VENTASPRESUPUESTO", "CODPRESUPUESTO", TextBox5.Tag) > 0 Then
                Mensaje("Este presupuesto pertenece a otra Venta", WinPopup1)
                TextBox5.Tag = 0
                TextBox5.Text = ""
                TextBox5.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Each time the panel becomes visible the grid is reloaded, so it never shows data from an
    ''' earlier opening.
    ''' </summary>
    Private Sub Panel1_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged
        If Panel1.Visible Then
            MostrarDataGrid()
        End If
    End Sub
    Private Sub Panel4_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel4.VisibleChanged
        If Panel4.Visible Then
            MostrarDataGridPresupuesto()
        End If
    End Sub
    ''' <summary>
    ''' With tipo 0 the detail of sale TextBox1 replaces detVentas entirely. With tipo 1 the lines
    ''' of budget TextBox5.Tag are appended to the current rows. Each source row is copied into the
    ''' entry controls and then committed through MakeDataSet, as if the user had typed it.
    ''' </summary>
    Sub CargarDetalle(ByVal Optional tipo As Integer = 0)

        Dim Tabla As DataTable
        Dim I, P As Integer
        Dim Bruto, Cantidad, Precio As Decimal

        If tipo = 0 Then
            limpiarDetalle()
            Tabla = sentVentas.DsRecorrerDetalle(Val(TextBox1.Text), 0)
            detVentas.Rows.Clear()
        Else
            Tabla = sentVentas.DsRecorrerDetalle(Val(TextBox5.Tag), 1)
        End If
        Try

            For I = 0 To Tabla.Rows.Count - 1
                TextBox9.Tag = Tabla.Rows(I).Item("CODPRODUCTO")
                TextBox9.Text = Tabla.Rows(I).Item("CODIGOBARRA")
                TextBox10.Text = Tabla.Rows(I).Item("DESPRODUCTO")
                TextBox10.Tag = Tabla.Rows(I).Item("CODMONEDA")
                ' ClienteExento is a form-wide field, so the value on the last row processed stays
                ' in effect after the loop.
                ClienteExento = Tabla.Rows(I).Item("CLIENTEEXENTO")
                DecimalProducto()
                CotizacionMonedaProducto()
                ' TxtMoneda19 receives the IVA rate and TxtMoneda20 the coefficient; MakeDataSet
                ' later reads these same controls as its rate and divisor.
                TxtMoneda19.TextoSQL(CDec(Tabla.Rows(I).Item("IVA")))
                TxtMoneda20.TextoSQL(CDec(Tabla.Rows(I).Item("COHEFICIENTE")))
                Bruto = Tabla.Rows(I).Item("CANTIDADBRUTA")
                TxtMoneda33.TextoSQL(Bruto)
                Cantidad = Tabla.Rows(I).Item("CANTIDAD")
                TxtMoneda3.TextoSQL(Cantidad)
                Precio = CDec(Tabla.Rows(I).Item("PRECIOVENTABRUTO"))
                TxtMoneda4.TextoSQL(Precio)
                TxtMoneda18.TextoSQL(CDec(Tabla.Rows(I).Item("COSTOULTIMO")))
                TxtMoneda21.TextoSQL(CDec(Tabla.Rows(I).Item("DESC")))
                precioventalista = Tabla.Rows(I).Item("PRECIOVENTALISTA")
                TxtMoneda31.TextoSQL(CDec(Tabla.Rows(I).Item("COSTOPROMEDIO")))
                ' When a budget is merged and the same barcode is already in the grid, quantities
                ' are added (3 already present plus 2 from the budget gives 5), and EstadoDetalle
                ' = 2 with Linea = P + 1 makes MakeDataSet overwrite that row instead of adding
                ' one. If several rows match, the last one wins.
                If tipo = 1 Then
                    For P = 0 To detVentas.Rows.Count - 1
                        If detVentas.Rows(P).Item("CODIGOBARRA") = Tabla.Rows(I).Item("CODIGOBARRA") Then
                            Dim cant1 As Decimal = CDec(detVentas.Rows(P).Item("CANTIDAD"))
                            Dim cant2 As Decimal = Tabla.Rows(I).Item("CANTIDAD")
                            TxtMoneda3.TextoSQL(cant1 + cant2)
                            Cantidad = TxtMoneda3.Text
                            EstadoDetalle = 2
                            Linea = P + 1
                        End If
                    Next
                    ' The budget price is converted into the sale currency as price × budget
                    ' exchange rate ÷ TxtMoneda1; for example 10 × 40 ÷ 1 gives 400.
                    If Not (Tabla.Rows(I).Item("MONEDAPRESUPUESTO") = TextBox6.Tag) Then
                        Dim can As Decimal = TxtMoneda1.Text
                        Dim di As Decimal = (CDec(Tabla.Rows(I).Item("PRECIOVENTABRUTO")) * CDec(Tabla.Rows(I).Item("COTIZACION"))) / can

                        TxtMoneda4.TextoSQL(di)
                        Precio = TxtMoneda4.Text
                    End If
                End If

                ' Every line of an exempt client is exenta. Otherwise a zero IVA rate makes the
                ' line exenta and any other rate makes it gravada. The idle side is set to the
                ' literal "0", which is the text MakeDataSet compares against. For example, a
                ' price of 12.5 with a quantity of 4 puts 50 on one side.
                If Not ClienteExento = 1 Then
                    If Tabla.Rows(I).Item("IVA") = 0 Then
                        TxtMoneda5.TextoSQL(Math.Round(Precio * Cantidad, canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(Precio * Cantidad, canDecimales))
                    End If
                Else
                    TxtMoneda5.TextoSQL(Math.Round(Precio * Cantidad, canDecimales))
                    TxtMoneda6.Text = 0
                End If


                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            Tabla.Rows.Clear()
            MakeDataStyle()
            Try
                If Not detVentas.Rows.Count = 0 Then
                    dgDetalle.DataSource = detVentas
                    Dim x As Integer = detVentas.Rows.Count - 1
                    Dim fila As New DataGridCell(x, 0)
                    dgDetalle.CurrentCell = fila
                Else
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
    ''' Builds the schema of detVentas. Lin is Int64 and every other column is a string, so numbers
    ''' are stored as text. The column named "Descuento" is held in the variable Total.
    ''' </summary>
    Private Sub MakeTable()

        Dim Lin As DataColumn
        Dim CodProducto As DataColumn
        Dim CodigoBarra As DataColumn
        Dim Descripcion As DataColumn
        Dim CodMoneda As DataColumn
        Dim CantidadBruta As DataColumn
        Dim CantidadMinima As DataColumn
        Dim CantidadEnvase As DataColumn
        Dim Cantidad As DataColumn
        Dim Precioventabruto As DataColumn
        Dim precioventaneto As DataColumn
        Dim precioventalista As DataColumn
        Dim CostoPromedio As DataColumn
        Dim UltimoCosto As DataColumn
        Dim PorIVA As DataColumn
        Dim PorDesc As DataColumn
        Dim Porcencomi As DataColumn
        Dim Total As DataColumn
        Dim Exenta As DataColumn
        Dim Gravada As DataColumn
        Dim Iva As DataColumn


        detVentas = New DataTable("detVentas")
        Lin = New DataColumn("Lin", GetType(System.Int64))
        CodProducto = New DataColumn("CodProducto", GetType(System.String))
        CodigoBarra = New DataColumn("CodigoBarra", GetType(System.String))
        Descripcion = New DataColumn("Descripcion", GetType(System.String))
        CodMoneda = New DataColumn("CodMonedaProducto", GetType(System.String))
        CantidadBruta = New DataColumn("CantidadBruta", GetType(System.String))
        CantidadMinima = New DataColumn("CantidadMinima", GetType(System.String))
        CantidadEnvase = New DataColumn("CantidadEnvase", GetType(System.String))
        Cantidad = New DataColumn("Cantidad", GetType(System.String))
        Precioventabruto = New DataColumn("Precioventabruto", GetType(System.String))
        precioventaneto = New DataColumn("Precioventaneto", GetType(System.String))
        precioventalista = New DataColumn("Precioventalista", GetType(System.String))
        CostoPromedio = New DataColumn("Costopromedio", GetType(System.String))
        UltimoCosto = New DataColumn("UltimoCosto", GetType(System.String))
        PorIVA = New DataColumn("PorIva", GetType(System.String))
        PorDesc = New DataColumn("PorDesc", GetType(System.String))
        Porcencomi = New DataColumn("Porcencomi", GetType(System.String))
        Total = New DataColumn("Descuento", GetType(System.String))
        Exenta = New DataColumn("Exenta", GetType(System.String))
        Gravada = New DataColumn("Gravada", GetType(System.String))
        Iva = New DataColumn("Iva", GetType(System.String))

        detVentas.Columns.Add(Lin)
        detVentas.Columns.Add(CodProducto)
        detVentas.Columns.Add(CodigoBarra)
        detVentas.Columns.Add(Descripcion)
        detVentas.Columns.Add(CodMoneda)
        detVentas.Columns.Add(CantidadBruta)
        detVentas.Columns.Add(CantidadMinima)
        detVentas.Columns.Add(CantidadEnvase)
        detVentas.Columns.Add(Cantidad)
        detVentas.Columns.Add(Precioventabruto)
        detVentas.Columns.Add(precioventaneto)
        detVentas.Columns.Add(precioventalista)
        detVentas.Columns.Add(CostoPromedio)
        detVentas.Columns.Add(UltimoCosto)
        detVentas.Columns.Add(PorIVA)
        detVentas.Columns.Add(PorDesc)
        detVentas.Columns.Add(Porcencomi)
        detVentas.Columns.Add(Total)
        detVentas.Columns.Add(Exenta)
        detVentas.Columns.Add(Gravada)
        detVentas.Columns.Add(Iva)

    End Sub
    ''' <summary>
    ''' Reads the line from the entry controls and converts the text to Decimal, so any empty
    ''' numeric control other than the two cost fields defaulted below makes the conversion throw.
    ''' It then computes net price, discount and IVA, writes the line into detVentas (a new row, or
    ''' row Linea when EstadoDetalle = 2) and recalculates totals through MakeTotales.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim Cantidad As Decimal = TxtMoneda3.Text
        Dim Precio As Decimal = TxtMoneda4.Text
        Dim Cotizacion As Decimal = TxtMoneda19.Text
        Dim CotizPromedio As Decimal = TxtMoneda22.Text
        Dim Coheficiente As Decimal = TxtMoneda20.Text
        Dim CoheficienteVariable As Decimal = TxtMoneda23.Text
        Dim Porcdesc As Decimal = TxtMoneda17.Text
        Dim PorIva1 As Decimal = TxtMoneda21.Text
        Dim PorcDescPromedio, PorcDescVariable, PorcivaPromedio As Decimal
        Dim CostoUltimo, CostoPromedio, Precio1, DescuentoUnitario, Descuento, TotalVenta, TotalCosto1, Iva As Decimal

        ' Chooses the divisor (PorcDescVariable) and the IVA rate (PorcivaPromedio). Exempt
        ' clients get 0 for both. When CALCIVA = 1, a gravada line takes TxtMoneda23 and
        ' TxtMoneda22; in every other case TxtMoneda20 and TxtMoneda19 are used.
        If Not ClienteExento = 1 Then
            If CALCIVA = 1 Then
                If TxtMoneda6.Text = "0" Then
                    PorcDescVariable = Coheficiente
                    PorcivaPromedio = Cotizacion
                Else
                    PorcDescVariable = CoheficienteVariable
                    PorcivaPromedio = CotizPromedio
                End If
            Else
                PorcDescVariable = Coheficiente
                PorcivaPromedio = Cotizacion
            End If
        Else
            PorcDescVariable = 0
            PorcivaPromedio = 0
        End If

        ' The discount percentage comes from TxtMoneda17 when CALCDESC = 1 and from TxtMoneda21
        ' otherwise.
        If CALCDESC = 1 Then

            PorcDescPromedio = Porcdesc
        Else
            PorcDescPromedio = PorIva1
        End If
        DescuentoUnitario = (Precio * PorcDescPromedio) / 100
        Descuento = Math.Round((Cantidad * Precio * PorcDescPromedio) / 100, canDecimales)
        Precio1 = Precio - DescuentoUnitario
        ' The exenta/gravada test is an exact text comparison with "0", so a gravada amount must
        ' not itself display as "0".
        If TxtMoneda6.Text = "0" Then
            TotalVenta = Math.Round(Cantidad * Precio, canDecimales)
            TotalCosto1 = 0
            Iva = 0
        Else
            TotalVenta = 0
            TotalCosto1 = Math.Round(Cantidad * Precio, canDecimales)
            If Not ClienteExento = 1 Then
                Precio1 = Precio1 / PorcDescVariable
            End If

            Iva = (Cantidad * Precio1 * PorcivaPromedio) / 100
        End If

        Precio1 = Math.Round(Precio1, canDecimales)
        ' Empty cost fields are set to "0" first so that the Decimal conversion just below does
        ' not fail.
        If TxtMoneda18.Text = "" Then
            TxtMoneda18.Text = "0"
        End If
        If TxtMoneda31.Text = "" Then
            TxtMoneda31.Text = "0"
        End If
        CostoUltimo = TxtMoneda18.Text
        CostoPromedio = TxtMoneda31.Text

        Dim Cotiz As Decimal
        ' When the product currency differs from the sale currency, both costs are converted as
        ' cost × TxtMoneda15 ÷ TxtMoneda1. Only the last cost is rounded.
        If TextBox10.Tag <> TextBox6.Tag Then
            Cotiz = TxtMoneda15.Text
            Dim Cotiz1 As Decimal = TxtMoneda1.Text
            TxtMoneda18.TextoSQL(Math.Round((CostoUltimo * Cotiz) / Cotiz1, canDecimales))
            TxtMoneda31.TextoSQL((CostoPromedio * Cotiz) / Cotiz1)
        End If


        TxtMoneda5.TextoSQL(TotalVenta)
        TxtMoneda6.TextoSQL(TotalCosto1)

        Dim vol As String = ""

        ' While recording is disabled, the container view is filtered to the line about to be
        ' added (count + 1) and to this product. Otherwise whatever filter is already set is used
        ' as it stands.
        If Not cmdGrabar.Enabled Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & detVentas.Rows.Count + 1 & " and CodProducto = " & TextBox9.Tag
        End If

        Dim I As Integer

        ' Builds a packaging note such as "Caja = 5 x 10 - Bolsa = 5 x 10". The average weight is
        ' the line quantity divided by the summed quantities of rows with ControlarPeso = 1; for
        ' example, 50 ÷ (5 + 5) appends " - PP = 5". With no weighed rows nothing is appended.
        If dtEnvase.DefaultView.Count > 0 Then
            For I = 0 To dtEnvase.DefaultView.Count - 1
                If Not vol.Equals("") Then vol += " - "
                vol &= dtEnvase.DefaultView.Item(I).Item("Envase") & " = " & dtEnvase.DefaultView.Item(I).Item("Cantidad") & " x " & dtEnvase.DefaultView.Item(I).Item("Peso")
            Next

            Dim CantidadPeso As Decimal
            Dim PesoProm As Decimal

            For I = 0 To dtEnvase.DefaultView.Count - 1
                If CInt(dtEnvase.DefaultView.Item(I).Item("ControlarPeso")) = 1 Then

                    CantidadPeso += CDec(dtEnvase.DefaultView.Item(I).Item("Cantidad"))
                End If
            Next

            If CantidadPeso > 0 Then
                PesoProm = Cantidad / CantidadPeso
            Else
                PesoProm = 0
            End If

            If PesoProm > 0 Then vol &= " - PP = " & Math.Round(PesoProm, CInt(CANDECIMALESCANTIDAD))

        End If

        ' Overwrites the row chosen in CargarDetalle, then resets Linea and EstadoDetalle so the
        ' next line is added as a new row. Column names here differ only in letter case from
        ' MakeTable's, which DataTable lookups accept.
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1).Item("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text & vbNewLine & vol
            detVentas.Rows(Linea - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Linea - 1).Item("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Linea - 1).Item("CantidadMinima") = "0"
            detVentas.Rows(Linea - 1).Item("CantidadEnvase") = "0"
            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1).Item("precioventaneto") = Precio1
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("PorIva") = PorcivaPromedio
            detVentas.Rows(Linea - 1).Item("PorDesc") = PorcDescPromedio
            detVentas.Rows(Linea - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(Linea - 1).Item("Descuento") = Descuento
            detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1).Item("Iva") = Iva
            Linea = 0
            EstadoDetalle = 0
        Else
            ' New rows are numbered count + 1 and edited by that position, which assumes Lin
            ' always matches the row's position in detVentas.
            Dim I1 = detVentas.Rows.Count + 1
            Dim dr As DataRow
            dr = detVentas.NewRow()
            dr("Lin") = I1
            detVentas.Rows.Add(dr)
            detVentas.Rows(I1 - 1).Item("CodProducto") = TextBox9.Tag
            detVentas.Rows(I1 - 1).Item("CodigoBarra") = TextBox9.Text
            detVentas.Rows(I1 - 1).Item("Descripcion") = TextBox10.Text & vbNewLine & vol
            detVentas.Rows(I1 - 1).Item("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(I1 - 1).Item("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(I1 - 1).Item("CantidadMinima") = "0"
            detVentas.Rows(I1 - 1).Item("CantidadEnvase") = "0"
            detVentas.Rows(I1 - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(I1 - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(I1 - 1).Item("precioventaneto") = Precio1
            detVentas.Rows(I1 - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(I1 - 1).Item("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(I1 - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(I1 - 1).Item("PorIva") = PorcivaPromedio
            detVentas.Rows(I1 - 1).Item("PorDesc") = PorcDescPromedio
            detVentas.Rows(I1 - 1).Item("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(I1 - 1).Item("Descuento") = Descuento
            detVentas.Rows(I1 - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(I1 - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(I1 - 1).Item("Iva") = Iva
        End If

        MakeTotales()

    End Sub
    ''' <summary>
    ''' The MappingName must equal the DataTable name "detVentas", or the grid ignores this style.
    ''' The description column takes the form width less 680, leaving room for the fixed columns,
    ''' whose widths add up to 570.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim tablestyle As New DataGridTableStyle
        tablestyle.MappingName = "detVentas"
        tablestyle.AlternatingBackColor = Color.LightGray
        tablestyle.AllowSorting = False

        Dim col1 As New DataGridTextBoxColumn
        col1.MappingName = "Lin"
        col1.HeaderText = "N°"
        col1.Width = 30
        tablestyle.GridColumnStyles.Add(col1)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "CodigoBarra"
        col1.HeaderText = "Producto"
        col1.Width = 80
        tablestyle.GridColumnStyles.Add(col1)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Descripcion"
        col1.HeaderText = ""
        col1.Width = Me.Width - 680
        tablestyle.GridColumnStyles.Add(col1)


        col1 = New DataGridTextBoxColumn
        col1.MappingName = "CantidadBruta"
        col1.HeaderText = "Cantidad Bruta"
        col1.Width = 100
        col1.Alignment = HorizontalAlignment.Right
        tablestyle.GridColumnStyles.Add(col1)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Cantidad"
        col1.HeaderText = "Cantidad Neta"
        col1.Width = 100
        col1.Alignment = HorizontalAlignment.Right
        tablestyle.GridColumnStyles.Add(col1)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Precioventabruto"
        col1.HeaderText = "Precio"
        col1.Width = 80
        col1.Alignment = HorizontalAlignment.Right
        tablestyle.GridColumnStyles.Add(col1)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Exenta"
        col1.HeaderText = "Exenta"
        col1.Width = 80
        col1.Alignment = HorizontalAlignment.Right
        tablestyle.GridColumnStyles.Add(col1)

        col1 = New DataGridTextBoxColumn
        col1.MappingName = "Gravada"
        col1.HeaderText = "Gravada"
        col1.Width = 100
        col1.Alignment = HorizontalAlignment.Right
        tablestyle.GridColumnStyles.Add(col1)

        ' When container data exists, taller rows make room for the second line that MakeDataSet
        ' appends to the description.
        If dtEnvase.Rows.Count > 0 Then
            tablestyle.PreferredRowHeight = 40

        End If

        tablestyle.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(tablestyle)

    End Sub
    Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Prepares the entry controls for the next line. The price is editable only when
    ''' MODIFICAPRECIO is not 0. Product and amount texts are cleared, but Tags and the cost, rate
    ''' and coefficient controls keep their values until the next line overwrites them.
    ''' </summary>
    Private Sub limpiarDetalle()

        If MODIFICAPRECIO = 0 Then
            TxtMoneda4.ReadOnly = True
        Else
            TxtMoneda4.ReadOnly = False
        End If

        Volcar1.BringToFront()
        Volcar2.SendToBack()

        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda33.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TextBox9.ReadOnly = False
        TxtMoneda3.ReadOnly = False

    End Sub

End Class
End Namespace

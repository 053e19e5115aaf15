' Sets how many decimals the form's amount boxes show, based on the chosen currency. It loads the
' default VAT rate and the price priority code through short-lived data bindings, and reacts to
' Delete and mouse clicks on the detail grid. MakeTotales adds up the detVentas lines into the
' exempt, taxed, discount, VAT and total boxes, and stores number strings in their Tag. Its
' rounding uses whatever canDecimales DecimalMoneda last set. The VAT breakdown builds up in
' TablaIva, and creaTablaDescuento builds TablaDescuento from the same detVentas rows.
Imports System.Data.SqlClient
Imports Funcion
Imports SentVentas
Imports SentIva
Imports TxtMoneda
Imports BD
Imports Reportes
Imports CrystalDecisions.CrystalReports.Engine
Imports vbWindowsUI


Namespace Stock
Partial Public Class DebitosMod
    Inherits System.Windows.Forms.Form

    '///////////////OTROS/////////////////////////////////

    Public Sub DecimalMoneda()
        Dim m_DecimalMoneda As String
        m_DecimalMoneda = TextBox6.Text
        ' decimales is the lookup result for the currency number typed in TextBox6. A zero result
        ' gives whole-number amounts, and any other result gives CANDECIMALESIMPORTE places.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", m_DecimalMoneda, EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        ' Boxes 5 to 14 and TxtMonedaTemp follow the currency. The boxes set below are fixed at 2
        ' decimals whatever the currency.
        TxtMoneda5.TxtMonedaDecimales = canDecimales
        TxtMoneda6.TxtMonedaDecimales = canDecimales
        TxtMoneda7.TxtMonedaDecimales = canDecimales
        TxtMoneda8.TxtMonedaDecimales = canDecimales
        TxtMoneda9.TxtMonedaDecimales = canDecimales
        TxtMoneda10.TxtMonedaDecimales = canDecimales
        TxtMoneda11.TxtMonedaDecimales = canDecimales
        TxtMoneda12.TxtMonedaDecimales = canDecimales
        TxtMoneda13.TxtMonedaDecimales = canDecimales
        TxtMoneda14.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        TxtMonedaTemp2.TxtMonedaDecimales = 2
        TxtMonedaTemp3.TxtMonedaDecimales = 2
        txtPrecio.TxtMonedaDecimales = 2
        TxtMoneda30.TxtMonedaDecimales = 2
    End Sub
    Public Sub DecimalCotizacion()
        ' The Boolean from DecimalPrincipal picks between CANDECIMALESIMPORTE and 0 decimals for
        ' both boxes.
        If sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        End If

    End Sub
    Public Sub DecimalCotizacionProducto()
        ' The lookup here uses the currency code held in TextBox10.Tag. When the condition is
        ' false, all three boxes fall back to 2 decimals, not 0, and TxtMoneda18 gets 5 decimals
        ' when it is true.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = 5
            TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 2
            TxtMoneda18.TxtMonedaDecimales = 2
            TxtMoneda28.TxtMonedaDecimales = 2
        End If
    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)
        ' Same lookup for the given currency code, but a false result gives 0 decimals.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub
    Private Sub IvaPredeterminado()
        Try
            Dim datos As New DataSet
            Dim datosiva As New DataSet

            '*****Iva***********************************
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            ' Binding Text to the dataset copies CODIVA from the binding's current row into
            ' TextBox12.
            datos = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add("Text", datos, "Table.CODIVA")

            ' Val turns an empty TextBox12 into 0, so a missing default still queries with rate
            ' code 0.
            datosiva = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add("Text", datosiva, "Table.PORCENTAJEIVA")
            TxtMoneda23.DataBindings.Add("Text", datosiva, "Table.COHEFICIENTE")

            ' Clearing the bindings right away keeps the copied text in the boxes but stops them
            ' from following the datasets.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()

            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)

        Catch ex As SqlException
            ' Only SqlException is caught here; other exceptions pass on, though the Finally check
            ' still runs.
            MsgBox(ex.ToString)
        Finally
            ' An empty percentage box means no VAT row was bound.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try
            Dim datos As New DataSet
            ' *** Orden en Prioridad ******
            TextBox14.DataBindings.Clear()
            ' Resetting Tag to 0 lets the Finally block tell whether the binding supplied a
            ' priority code.
            TextBox14.Tag = 0

            datos = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            ' The code is bound to Tag, not Text, so the user never sees it.
            TextBox14.DataBindings.Add("tag", datos, "Table.CODPRIORIDAD")

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)

        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub
    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            Dim direc As String
            direc = "Desea eliminar la linea del Detalle?"
            ' A Yes answer only shows the "Borrando" message.
            If MsgBox(direc, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        Dim myDataGrid As DataGrid
        Dim hti As DataGrid.HitTestInfo
        ' While saving is disabled, a click only moves focus to cmdNuevo and no line is loaded.
        If (Not cmdGrabar.Enabled) Then
            cmdNuevo.Focus()
        Else
            Try
                myDataGrid = CType(sender, DataGrid)
                ' A click outside the rows gives row -1, so Item throws. The empty Catch swallows
                ' that, and Finally still places the focus.
                hti = myDataGrid.HitTest(e.X, e.Y)
                ' Linea takes column 0 of the clicked row, before CargarLinea runs.
                Linea = dgDetalle.Item(hti.Row, 0)
                dgDetalle.Select(hti.Row)
                'Cargar Linea
                CargarLinea()
                ' When TextBox9 is disabled its Validated handler cannot fire by itself, so it is
                ' called directly.
                If Not (TextBox9.Enabled) Then
                    TextBox9_Validated(Me, Nothing)
                End If
            Catch

            Finally
                If Not TextBox9.Enabled Then
                    TxtMoneda29.Focus()
                Else
                    TextBox9.Focus()
                End If
            End Try
        End If
    End Sub
    Private Sub MakeTotales()
        ' Total de Venta
        Dim i, NumFilas As Integer

        ' These fields are reset on each call, so the sums always start from zero.
        descuentogra = 0
        descuentoexe = 0

        Dim TotalExenta, Total As Decimal
        Dim TotalGravada As Decimal
        Dim TotalGralGravada As Decimal
        Dim TotalIva As Decimal
        Dim SumatoriaDescuento As Decimal
        Dim ivaTotalLinea As Decimal
        Dim newTotalGravada As Decimal
        Dim newtotalIva As Decimal
        Dim Exento As Decimal

        Dim totalCantidad As Decimal

        Dim tmpValor As Decimal

        TotalExenta = 0
        TotalGravada = 0
        TotalGralGravada = 0
        TotalIva = 0
        SumatoriaDescuento = 0
        newtotalIva = 0
        newTotalGravada = 0
        'total IVA Ventas
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        ' TablaIva is fetched on each call. The loop below adds each line's Gravada to the IMPORTE
        ' of the rate rows.
        TablaIva = dsIva2.Tables("Table")

        totalCantidad = 0

        NumFilas = detVentas.Rows.Count
        For i = 1 To NumFilas
            'Sumatoria de EXENTAS 
            tmpValor = detVentas.Rows(i - 1).Item("Exenta")
            TotalExenta = TotalExenta + tmpValor
            'Sumatoria de GRAVADAS
            tmpValor = detVentas.Rows(i - 1).Item("Gravada")
            TotalGravada = TotalGravada + tmpValor
            'Sumatoria de IVA
            tmpValor = detVentas.Rows(i - 1).Item("Iva")
            TotalIva = TotalIva + tmpValor

            'descuento de las lineas poriva > 0 y DescuentoLinea 100 No se suma el descuento
            If detVentas.Rows(i - 1).Item("Iva") > 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then
                ' Lines with Descuentolinea equal to 100 add nothing to any discount sum. Iva > 0
                ' decides whether the discount counts as taxed or exempt.
                descuentogra = descuentogra + detVentas.Rows(i - 1).Item("Descuento")
            End If
            '-------------*********-----
            'descuento de las lineas poriva =0 y DescuentoLinea 100 No se suma el descuento
            If detVentas.Rows(i - 1).Item("Iva") = 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then
                descuentoexe = descuentoexe + detVentas.Rows(i - 1).Item("Descuento")
            End If
            '--------------------*************--
            'Sumatoria de SUBTOTAL
            If detVentas.Rows(i - 1).Item("descuentolinea") <> 100 Then
                tmpValor = detVentas.Rows(i - 1).Item("Descuento")
                SumatoriaDescuento = SumatoriaDescuento + tmpValor
            End If
            'Sumatoria de CANTIDAD
            tmpValor = detVentas.Rows(i - 1).Item("cantidad")
            totalCantidad = totalCantidad + tmpValor
            ivaTotalLinea = 0
            Dim k As Integer
            Dim NumFilas_iva As Integer
            NumFilas_iva = TablaIva.Rows.Count
            k = 1
            ' A line's Gravada goes to every rate row whose PORCENTAJEIVA equals its Poriva. A
            ' line with no matching rate adds nothing to the VAT.
            Do While k <= NumFilas_iva
                If detVentas.Rows(i - 1).Item("Poriva") = TablaIva.Rows(k - 1).Item("PORCENTAJEIVA") Then
                    tmpValor = TablaIva.Rows(k - 1).Item("IMPORTE")
                    TablaIva.Rows(k - 1).Item("IMPORTE") = tmpValor + detVentas.Rows(i - 1).Item("Gravada")
                End If
                k = k + 1
            Loop

            tmpValor = 0
        Next
        TxtMoneda7.Text = TotalExenta
        TxtMoneda8.Text = TotalGravada

        TxtMoneda26.Text = totalCantidad
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        Dim precioTotal As Decimal
        Dim precioDescuento As Decimal
        precioDescuento = 0
        ''agrega eljunes 4 de enro de 2010' 
        SumatoriaDescuento = System.Math.Round(SumatoriaDescuento, canDecimales)
        'contabilizar la Sumatoria del descuento
        TxtMoneda10.Text = SumatoriaDescuento
        ' The rounded discount sum is shown, and the same rounded value is used in the totals
        ' below.
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        precioTotal = 0
        'Calcula el Total a pagar 
        precioTotal = TotalExenta + TotalGravada + SumatoriaDescuento
        ' Example: exenta 100, gravada 200 and discount sum 5 give 305.
        TxtMoneda9.Text = precioTotal
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        newtotalIva = 0
        ivaTotalLinea = 0

        Dim f As Integer
        Dim NumFilasIvaNueva As Integer
        NumFilasIvaNueva = TablaIva.Rows.Count
        ' VAT is worked out per rate, rounded per rate, then summed. When TextBox11 is 1, the
        ' amount includes VAT and is divided by the coefficient first. Example: 121 / 1.21 = 100,
        ' and 100 * 21 / 100 = 21.
        For f = 1 To NumFilasIvaNueva
            If TablaIva.Rows(f - 1).Item("PORCENTAJEIVA") > 0 Then
                Dim varCoheficiente As Decimal
                Dim varPorIva As Decimal
                Dim varDescripcion As Decimal

                varCoheficiente = TablaIva.Rows(f - 1).Item("COHEFICIENTE")
                varPorIva = TablaIva.Rows(f - 1).Item("PORCENTAJEIVA")
                varDescripcion = TablaIva.Rows(f - 1).Item("IMPORTE")

                If varDescripcion > 0 Then
                    If TextBox11.Text = 1 Then varDescripcion = varDescripcion / varCoheficiente
                    newtotalIva = newtotalIva + System.Math.Round(varDescripcion * varPorIva / 100, canDecimales)

                End If
            End If
        Next f

        TotalIva = newtotalIva

        ' When TextBox11 is 0, the VAT is shown and added to the grand total. Otherwise 0 is shown
        ' and added, but TotalIva stays set for the Tag below.
        If TextBox11.Text = 0 Then
            TotalIva = System.Math.Round(TotalIva, canDecimales)
            TxtMoneda11.Text = TotalIva
            newtotalIva = TotalIva
        Else
            TotalIva = System.Math.Round(TotalIva, canDecimales)
            TxtMoneda11.Text = 0
            newtotalIva = 0
        End If
        TxtMoneda11.Text = newtotalIva
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)
        Dim temp As String


        ' The Decimal becomes a string in the current culture. Then the points are removed and the
        ' comma becomes a point, so "1.234,56" turns into "1234.56".
        temp = TotalIva
        temp = temp.Replace(".", "")
        temp = temp.Replace(",", ".")
        TxtMoneda11.Tag = temp


        ' The taxed Tag holds gravada minus VAT plus discount. Example: 121 - 21 + 0 gives 100,
        ' then it is rounded and converted like the VAT Tag.
        Total = (CDec(TxtMoneda8.Text) - TotalIva) + SumatoriaDescuento
        Dim temp2 As String
        temp2 = Total
        temp2 = System.Math.Round(CDec(temp2), canDecimales)
        temp2 = temp2.Replace(".", "")
        temp2 = temp2.Replace(",", ".")
        TxtMoneda8.Tag = temp2

        Dim temp4 As Decimal
        Dim temp3 As String
        ' The exempt Tag goes through the same round-and-swap conversion as the other Tags.
        temp4 = CDec(TxtMoneda7.Text)
        temp3 = temp4
        temp3 = System.Math.Round(CDec(temp3), canDecimales)
        temp3 = temp3.Replace(".", "")
        temp3 = temp3.Replace(",", ".")
        TxtMoneda7.Tag = temp3

        ' Despite its name, Exento is the grand total. Example: 100 exempt + 121 taxed + 21 VAT =
        ' 242. When TextBox11 is 1, the VAT part is 0.
        Exento = TotalExenta + TotalGravada + newtotalIva
        TxtMoneda12.Text = Exento
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

        ' These boxes are reformatted only after their Text has been read for the Tags above.
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)


    End Sub
    ''' <summary>
    ''' TablaDescuento gets one row per distinct PorDesc in detVentas, numbered from 1 in Lin, with
    ''' Importe 0. Example: PorDesc 10, 5, 10 gives rows (1, "10", 0) and (2, "5", 0).
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim col1 As DataColumn = New DataColumn("Lin", GetType(System.Int64))

        Dim col2 As DataColumn = New _
        DataColumn("PORCENTAJEDESCUENTO", GetType(System.String))

        Dim col3 As DataColumn = New DataColumn("Importe", GetType(System.String))

        TablaDescuento.Columns.Add(col1)
        TablaDescuento.Columns.Add(col2)
        TablaDescuento.Columns.Add(col3)


        Dim i, k As Integer
        Dim Llave As Boolean

        Llave = False
        For i = 1 To detVentas.Rows.Count
            If TablaDescuento.Rows.Count > 0 Then
                For k = 1 To TablaDescuento.Rows.Count
                    ' PorDesc is compared with the String column, so matching relies on VB's loose
                    ' comparison between the two values.
                    If detVentas.Rows(i - 1).Item("PorDesc") = TablaDescuento.Rows(k - 1).Item("PORCENTAJEDESCUENTO") Then
                        Llave = True
                    End If
                Next
            End If

            If Not Llave Then
                Dim dRow As DataRow
                Dim tamaño As Integer
                ' Lin equals the new row count, so Rows(tamaño - 1) is the row just added.
                tamaño = TablaDescuento.Rows.Count + 1
                dRow = TablaDescuento.NewRow
                dRow("Lin") = tamaño
                TablaDescuento.Rows.Add(dRow)
                TablaDescuento.Rows(tamaño - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(i - 1).Item("PorDesc")
                TablaDescuento.Rows(tamaño - 1).Item("IMPORTE") = 0
            End If
            ' Llave is cleared for each detail line, so a match on one line does not suppress the
            ' next.
            Llave = False
        Next i
    End Sub

End Class
End Namespace

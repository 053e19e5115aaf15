' Form logic for a debit document: it loads the device's validity and range data, picks the
' default currency and its exchange rates, sets how many decimals the amount boxes show, loads the
' default VAT and price priority, handles clicks and keys on the detail grid, and recomputes
' totals from the detVentas table. The currency loaders run in a fixed chain: the currency code
' goes into TextBox6, then DecimalCotizacion, DecimalMoneda and MonedaCotizacion run in that
' order, and the last of these reads the date in TextBox5. Exchange rates and decimal counts set
' here are shared form state. MakeTotales relies on canDecimales for rounding and on TextBox11 to
' decide whether prices already include VAT.
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms.DataGridColumnStyle
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Proyecto_Sentencia
Imports FacturacionElectronica.CE.Gardaria
Imports System.Xml.XPath

Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    Public Sub traerDatosIpMaquina(ByVal Sucursal As Integer, ByVal Ip As String)
        ' Only this call is outside the Try, so an error in it reaches the caller. Read errors
        ' inside the loop are swallowed, and the reader is still closed in Finally.
        dr = sentdetpc.Ultimo(codcompro, Ip, EmpCodigo, Sucursal)
        Try
            ' Every returned row overwrites the three fields, so the last row read supplies the
            ' values. If no row comes back, the fields keep their earlier values.
            While dr.Read
                FechitaHastaValidezTimbrado = dr.Item("FechitaDeVencimiento")
                DesdeRango = dr.Item("desdeRango")
                HastaRango = dr.Item("hastaRango")
            End While
        Catch
        Finally
            dr.Close()
        End Try
    End Sub

#Region "Moneda"

    Private Sub MonedaPredeterminadaDetalle()
        Try
            Dim sentDatos As New DataSet
            sentDatos = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' The bindings are cleared first because WinForms refuses a second binding to the same
            ' property. Without the clear, running this a second time would throw and fall into
            ' the Catch reset.
            Me.TextBox6.DataBindings.Clear()
            Me.Label21.DataBindings.Clear()

            Me.Label21.DataBindings.Add(New System.Windows.Forms.Binding("Text", sentDatos, "Table.DESMONEDA"))
            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", sentDatos, "Table.NUMMONEDA"))
            Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", sentDatos, "Table.CODMONEDA"))
            'LLENAR COTIZACION
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()
        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try
    End Sub

    Private Sub MonedaPredeterminadaMayorista()
        Try
            ' The currency number is fixed here rather than taken from a default. Both lookups
            ' search the MONEDA table by that number for the current company.
            TextBox6.Text = "DL"
            TextBox6.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox6.Text.Trim, EmpCodigo)
            'LLENAR COTIZACION
            codmoneda = TextBox6.Tag
            DecimalCotizacion()
            DecimalMoneda()
            MonedaCotizacion()

        Catch
            TextBox6.Tag = 0
            TextBox6.Text = ""
            Label21.Text = ""
        Finally

        End Try


    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim sentDatos As New DataSet
            ' The rates are fetched for the currency code in TextBox6.Tag and the date text in
            ' TextBox5, so both must be filled in before this call.
            sentDatos = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, TextBox5.Text)
            Me.TxtMoneda1.DataBindings.Clear()
            Me.TxtMoneda2.DataBindings.Clear()
            Me.TextBox15.DataBindings.Clear()
            Me.TextBox16.DataBindings.Clear()

            Me.rbCotizacion2Venta.DataBindings.Clear()
            Me.rbCotizacion1Compra.DataBindings.Clear()
            Me.rbCotizacion1Venta.DataBindings.Clear()
            Me.rbCotizacion2Compra.DataBindings.Clear()

            Me.rbCotizacion1Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", sentDatos, "Table.Cotizacion1Venta"))
            Me.rbCotizacion1Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", sentDatos, "Table.Cotizacion1Compra"))
            Me.rbCotizacion2Venta.DataBindings.Add(New System.Windows.Forms.Binding("Tag", sentDatos, "Table.Cotizacion2Venta"))
            Me.rbCotizacion2Compra.DataBindings.Add(New System.Windows.Forms.Binding("Tag", sentDatos, "Table.Cotizacion2Compra"))

            ' Checking a radio button and then copying its bound Tag makes the sale rate of each
            ' row the value shown. TxtMoneda1 gets the first rate and TxtMoneda2 the second.
            Me.rbCotizacion1Venta.Checked = True

            Me.TxtMoneda1.Text = Me.rbCotizacion1Venta.Tag
            Me.TxtMoneda1.TextoSQL(Me.TxtMoneda1.Text)

            'FILA 2 de COTIZACION
            Me.rbCotizacion2Venta.Checked = True

            Me.TxtMoneda2.Text = Me.rbCotizacion2Venta.Tag
            Me.TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)

            'TAG PARA EL SENTENCIA DEL IMPRESO 
            Me.TextBox15.DataBindings.Add(New System.Windows.Forms.Binding("Tag", sentDatos, "Table.MONEDA1"))
            Me.TextBox16.DataBindings.Add(New System.Windows.Forms.Binding("Tag", sentDatos, "Table.MONEDA2"))
        Catch
        Finally
            ' This check sits in Finally, so it runs even after an exception. It warns whenever
            ' either rate box is still empty, for example when no rate row exists for that date.
            If Me.TxtMoneda1.Text.Length = 0 Or Me.TxtMoneda2.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.TextBox5.Text & " , por favor ingrese una")
            End If
        End Try

    End Sub

    Private Sub CotizacionMonedaPrecio(ByVal moneda As Long)
        Dim datos As New DataSet
        datos = sentFuncion.Moneda_Cotizacion(EmpCodigo, moneda, Me.TextBox5.Text)
        Me.TxtMoneda24.DataBindings.Clear()
        ' Adding the binding pushes the current Cotizacion1Venta value into Text. Clearing it
        ' straight after keeps that value as a one-time copy, so later edits never write back to
        ' the DataSet.
        Me.TxtMoneda24.DataBindings.Add(New System.Windows.Forms.Binding("Text", datos, "Table.Cotizacion1Venta"))
        Me.TxtMoneda24.DataBindings.Clear()
        Me.TxtMoneda24.TextoSQL(Me.TxtMoneda24.Text)
    End Sub

    Public Sub CotizacionMonedaProducto()

        Dim datos As New DataSet
        ' This works like CotizacionMonedaPrecio, but the currency comes from TextBox10.Tag and
        ' the value goes into TxtMoneda15.
        datos = sentFuncion.Moneda_Cotizacion(EmpCodigo, Me.TextBox10.Tag, Me.TextBox5.Text)
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Add(New System.Windows.Forms.Binding("Text", datos, "Table.Cotizacion1Venta"))
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda15.TextoSQL(Me.TxtMoneda15.Text)


    End Sub

    Public Sub DecimalMoneda()
        ' The lookup is by currency number (TextBox6.Text), not by code. canDecimales is kept in a
        ' field because MakeTotales rounds with it.
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", Me.TextBox6.Text, EmpCodigo)
        If decimales = 0 Then
            canDecimales = "0"
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
        Me.TxtMoneda5.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda6.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda7.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda8.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda9.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda10.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda11.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda12.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda13.TxtMonedaDecimales = canDecimales
        Me.TxtMoneda14.TxtMonedaDecimales = canDecimales
        Me.TxtMonedaTemp.TxtMonedaDecimales = canDecimales
        ' These boxes always use 2 decimals, whatever the currency.
        Me.TxtMonedaTemp2.TxtMonedaDecimales = 2
        Me.TxtMonedaTemp3.TxtMonedaDecimales = 2


        Me.txtPrecio.TxtMonedaDecimales = 2
        Me.TxtMoneda30.TxtMonedaDecimales = 2
    End Sub

    Public Sub DecimalCotizacion()
        ' The company setting alone decides this, not the selected currency. The result is either
        ' CANDECIMALESIMPORTE or 0 decimals.
        If sentFuncion.DecimalPrincipal(EmpCodigo) Then
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = 0
            Me.TxtMoneda2.TxtMonedaDecimales = 0
        End If
    End Sub

    Public Sub DecimalCotizacionProducto()
        ' The DECIMALES value of the product's currency (the code in TextBox10.Tag) is used as a
        ' Boolean: any non-zero value picks the first branch. In that branch TxtMoneda18 gets 5
        ' decimals.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            Me.TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            Me.TxtMoneda18.TxtMonedaDecimales = 5
            Me.TxtMoneda28.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda15.TxtMonedaDecimales = 2
            Me.TxtMoneda18.TxtMonedaDecimales = 2
            Me.TxtMoneda28.TxtMonedaDecimales = 2
        End If
    End Sub

    Public Sub DecimalPrecio(ByVal moneda As Long)

        ' This uses the same non-zero test as DecimalCotizacionProducto, but the false case gives
        ' 0 decimals instead of 2.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", moneda, EmpCodigo) Then
            Me.TxtMoneda24.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            Me.TxtMoneda24.TxtMonedaDecimales = 0
        End If
    End Sub

#End Region

#Region "Iva"

    Private Sub IvaPredeterminado()
        Try
            Dim sentDatos As New DataSet
            Dim sentDatos2 As New DataSet
            Me.TextBox12.DataBindings.Clear()
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()
            sentDatos = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            ' CARGAR IVA DEL PRODUCTO
            Me.TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", sentDatos, "Table.CODIVA"))
            sentDatos2 = sentIva.DsRecorrerDescripcionVenta(Val(Me.TextBox12.Text), EmpCodigo)
            Me.TxtMoneda22.DataBindings.Add(New System.Windows.Forms.Binding("Text", sentDatos2, "Table.PORCENTAJEIVA"))
            Me.TxtMoneda23.DataBindings.Add(New System.Windows.Forms.Binding("Text", sentDatos2, "Table.COHEFICIENTE"))
            ' The rate and coefficient are copied once, by binding and then clearing, before
            ' TextoSQL runs on them.
            Me.TxtMoneda22.DataBindings.Clear()
            Me.TxtMoneda23.DataBindings.Clear()
            Me.TxtMoneda22.TextoSQL(Me.TxtMoneda22.Text)
            Me.TxtMoneda23.TextoSQL(Me.TxtMoneda23.Text)
        Catch ex As SqlException
            MsgBox(ex.ToString())
        Finally
            If Me.TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub

#End Region

#Region "Orden Prioridad"

    Private Sub OrdenPrioridad()
        Try
            Dim sentDatos As New DataSet
            Me.TextBox14.DataBindings.Clear()
            ' Tag is reset to 0 before loading, so the Finally check can tell that no priority row
            ' was bound.
            Me.TextBox14.Tag = 0
            sentDatos = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            Me.TextBox14.DataBindings.Add(New System.Windows.Forms.Binding("tag", sentDatos, "Table.CODPRIORIDAD"))
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)

        Finally
            If TextBox14.Tag = 0 Then
                Mensaje("No existe orden en Precio Prioridad, por favor verifique")
            End If
        End Try
    End Sub

#End Region

#Region "Borrar Linea del DataGrid"

    Private Sub dgDetalle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgDetalle.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Answering Yes only shows the message; this handler itself removes no row from
            ' detVentas.
            Dim rt As MsgBoxResult = MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo)
            If rt = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub

#End Region

#Region "Linea"

    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' While saving is disabled, clicks on the grid just move focus to cmdNuevo and no line is
        ' loaded.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If
        Try

            Dim myGrid As DataGrid = CType(sender, DataGrid)
            ' HitTest turns the click position into a grid row. Column 0 of that row supplies
            ' Linea, which CargarLinea then uses.
            Dim myHitTestInfo As DataGrid.HitTestInfo = myGrid.HitTest(e.X, e.Y)

            Linea = dgDetalle(myHitTestInfo.Row, 0)
            dgDetalle.Select(myHitTestInfo.Row)
            CargarLinea()
            ' si no esta habilitado el lote nmos vamos al precio
            If Not Me.TextBox9.Enabled Then
                TextBox9_Validated(Me, Nothing)

            End If

        Catch
        Finally

            ' Focus is always set here, even after an error, such as a click outside any row where
            ' the row index is invalid.
            If Not Me.TextBox9.Enabled Then
                Me.TxtMoneda29.Focus()
            Else
                Me.TextBox9.Focus()
            End If

        End Try
    End Sub

#End Region

#Region "Totales Detalle"

    ''' <summary>
    ''' MakeTotales rebuilds every total from detVentas on each call. Lines whose Descuentolinea is
    ''' 100 add nothing to the discount totals. Each line's Gravada is added to the IMPORTE of every
    ''' rate row in TablaIva whose PORCENTAJEIVA equals its Poriva. TablaIva is reloaded from DsIva
    ''' at the start of each call.
    ''' </summary>
    Private Sub MakeTotales()
        Dim TotalExe, TotalGrav, TotalIva, totalGeneral, totalDescuento, MontoImponible As Decimal
        descuentogra = 0
        descuentoexe = 0
        MontoImponible = 0
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        Dim w, filaEncontrada As Integer
        Dim ax As Decimal
        Dim i As Integer
        Dim valor, iva As Decimal
        Dim coheficiente, tasaIva, monto As Decimal
        For i = 1 To detVentas.Rows.Count
            ax = detVentas.Rows(i - 1).Item("Exenta")
            TotalExe = TotalExe + ax
            ax = detVentas.Rows(i - 1).Item("Gravada")
            TotalGrav = TotalGrav + ax
            ax = detVentas.Rows(i - 1).Item("Iva")
            TotalIva = TotalIva + ax

            'Calcular Descuentos
            If detVentas.Rows(i - 1).Item("Iva") > 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then 'Si es item Grabado
                descuentogra = descuentogra + detVentas.Rows(i - 1).Item("Descuento")
            End If
            If detVentas.Rows(i - 1).Item("Iva") = 0 And detVentas.Rows(i - 1).Item("Descuentolinea") <> 100 Then
                descuentoexe = descuentoexe + detVentas.Rows(i - 1).Item("Descuento")
            End If

            If detVentas.Rows(i - 1).Item("descuentolinea") <> 100 Then
                ax = detVentas.Rows(i - 1).Item("Descuento")
                totalDescuento = totalDescuento + ax
            End If

            ' TxtMoneda26 shows the total of the "cantidad" column, not a money amount.
            ax = detVentas.Rows(i - 1).Item("cantidad")
            MontoImponible = MontoImponible + ax

            w = TablaIva.Rows.Count
            filaEncontrada = 1
            While filaEncontrada <= w

                If detVentas.Rows(i - 1).Item("Poriva") = TablaIva.Rows(filaEncontrada - 1).Item("PORCENTAJEIVA") Then
                    ax = TablaIva.Rows(filaEncontrada - 1).Item("IMPORTE")
                    TablaIva.Rows(filaEncontrada - 1).Item("IMPORTE") = ax + detVentas.Rows(i - 1).Item("Gravada")

                End If
                filaEncontrada = filaEncontrada + 1
            End While
            ax = 0
        Next

        Me.TxtMoneda7.Text = TotalExe
        Me.TxtMoneda8.Text = TotalGrav
        Me.TxtMoneda26.Text = MontoImponible
        Me.TxtMoneda26.TextoSQL(Me.TxtMoneda26.Text)
        iva = 0
        totalDescuento = System.Math.Round(totalDescuento, canDecimales)
        Me.TxtMoneda10.Text = totalDescuento
        Me.TxtMoneda10.TextoSQL(Me.TxtMoneda10.Text)

        ax = 0
        ' The subtotal adds the discount back onto the exempt and taxed totals.
        ax = TotalExe + TotalGrav + totalDescuento
        Me.TxtMoneda9.Text = ax
        Me.TxtMoneda9.TextoSQL(Me.TxtMoneda9.Text)

        iva = 0
        w = TablaIva.Rows.Count
        filaEncontrada = 1
        While filaEncontrada <= w
            If TablaIva.Rows(filaEncontrada - 1).Item("PORCENTAJEIVA") > 0 Then
                coheficiente = TablaIva.Rows(filaEncontrada - 1).Item("COHEFICIENTE")
                tasaIva = TablaIva.Rows(filaEncontrada - 1).Item("PORCENTAJEIVA")
                monto = TablaIva.Rows(filaEncontrada - 1).Item("IMPORTE")

                If monto > 0 Then
                    ' When TextBox11 is 1, the amount is treated as VAT-inclusive and divided by
                    ' the coefficient first. For example, 110 divided by 1.1 gives 100, and at a
                    ' 10% rate that yields 10 of VAT. The VAT is rounded per rate and then summed.
                    If Me.TextBox11.Text = 1 Then
                        monto = monto / coheficiente
                    End If
                    iva = iva + System.Math.Round(monto * tasaIva / 100, canDecimales)
                End If
            End If
            filaEncontrada = filaEncontrada + 1
        End While

        Dim sIva, sTotal As String


        TotalIva = iva

        ' When TextBox11 is not 0, the VAT shown in TxtMoneda11 and added to the final total is 0.
        ' TotalIva still holds the computed VAT and is used for the Tags below.
        If Me.TextBox11.Text = 0 Then

            TotalIva = System.Math.Round(TotalIva, canDecimales)
            Me.TxtMoneda11.Text = TotalIva
            iva = TotalIva
        Else
            TotalIva = System.Math.Round(TotalIva, canDecimales)
            Me.TxtMoneda11.Text = 0
            iva = 0
        End If

        Me.TxtMoneda11.Text = iva
        Me.TxtMoneda11.TextoSQL(Me.TxtMoneda11.Text)

        ' The string replacements turn a comma-decimal string into dot-decimal form for the Tag.
        ' For example, "1234,5" becomes "1234.5".
        sIva = CStr(TotalIva)
        sIva = sIva.Replace(".", "")
        sIva = sIva.Replace(",", ".")

        Me.TxtMoneda11.Tag = sIva

        ' The taxed Tag equals taxed total minus VAT plus discount, rounded to canDecimales.
        totalGeneral = CDec(Me.TxtMoneda8.Text) - TotalIva + totalDescuento

        sTotal = CStr(totalGeneral)
        sTotal = System.Math.Round(CDec(sTotal), canDecimales)

        sTotal = sTotal.Replace(".", "")
        sTotal = sTotal.Replace(",", ".")
        Me.TxtMoneda8.Tag = sTotal

        totalGeneral = CDec(Me.TxtMoneda7.Text)
        Dim sTotal2 As String
        sTotal2 = CStr(totalGeneral)

        sTotal2 = System.Math.Round(CDec(sTotal2), canDecimales)

        sTotal2 = sTotal2.Replace(".", "")
        sTotal2 = sTotal2.Replace(",", ".")
        Me.TxtMoneda7.Tag = sTotal2

        ' The grand total in TxtMoneda12 is exempt plus taxed plus the VAT shown, so it adds no
        ' VAT when TextBox11 is not 0.
        valor = TotalExe + TotalGrav + iva
        Me.TxtMoneda12.Text = valor
        Me.TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)

        ' TextoSQL runs on TxtMoneda8 and TxtMoneda7 only after their Tags have been set from the
        ' raw totals.
        Me.TxtMoneda8.TextoSQL(Me.TxtMoneda8.Text)
        Me.TxtMoneda7.TextoSQL(Me.TxtMoneda7.Text)

    End Sub

#End Region

#Region "Tabla Descuento"

    ''' <summary>
    ''' Each call builds a new table with one row per distinct PorDesc value in detVentas, in order
    ''' of first appearance. Lin counts from 1 and Importe starts at 0. For example, PorDesc values
    ''' 5, 0, 5 and 10 give the rows (1,5), (2,0) and (3,10).
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim column As DataColumn = New DataColumn("Lin", GetType(Long))
        Dim column2 As DataColumn = New DataColumn("PORCENTAJEDESCUENTO", GetType(String))
        Dim column3 As DataColumn = New DataColumn("Importe", GetType(String))

        TablaDescuento.Columns.Add(column)
        TablaDescuento.Columns.Add(column2)
        TablaDescuento.Columns.Add(column3)

        Dim row As DataRow
        Dim encontrado As Boolean = False
        Dim w As Integer
        Dim index As Integer
        Dim filaEncontrada As Integer

        For w = 1 To detVentas.Rows.Count

            encontrado = False
            If TablaDescuento.Rows.Count > 0 Then
                filaEncontrada = 1
                While filaEncontrada <= TablaDescuento.Rows.Count

                    ' The scan does not stop at the first match. A match anywhere sets encontrado,
                    ' so a repeated percentage never adds a second row.
                    If detVentas.Rows(w - 1).Item("PorDesc") = TablaDescuento.Rows(filaEncontrada - 1).Item("PORCENTAJEDESCUENTO") Then
                        encontrado = True
                    End If
                    filaEncontrada = filaEncontrada + 1
                End While
            End If


            If encontrado = False Then
                index = TablaDescuento.Rows.Count + 1
                row = TablaDescuento.NewRow
                row.Item("Lin") = index
                TablaDescuento.Rows.Add(row)
                ' index - 1 points at the row just added, since it was appended at the end of the
                ' table.
                TablaDescuento.Rows(index - 1).Item("PORCENTAJEDESCUENTO") = detVentas.Rows(w - 1).Item("PorDesc")
                TablaDescuento.Rows(index - 1).Item("IMPORTE") = 0

            End If
        Next

    End Sub

#End Region

End Class
End Namespace

' Turns one quote line entered in the form's input boxes into a row of the detPresupuestoVentas
' table, and styles the grid that shows that table. MakeDataSet reads the quantity, unit price,
' discount and tax settings from the TxtMoneda boxes. It then works out the exempt amount, the
' taxed amount before and after discount, the net unit price and the tax. It either overwrites the
' row chosen by Linea when EstadoDetalle is 2, or appends a new numbered row, and then calls
' MakeTotales. MakeDataStyle binds dgDetalle to that table by its name, so the table name and the
' style mapping must stay equal.
Option Compare Text
Imports System.Drawing.SystemIcons
Imports System.Drawing.Graphics
Namespace stock
Partial Public Class PresupuestoVentaDolarNeto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The calculations use these inputs as follows. TxtMoneda3 is the quantity and TxtMoneda4 the
    ''' gross unit price. TxtMoneda6 picks the exempt or taxed path. TxtMoneda17 and TxtMoneda21
    ''' hold the two discount percentages, TxtMoneda19 and TxtMoneda20 the list tax rate and
    ''' divisor, and TxtMoneda18 the last cost. TextBox9's text is matched against CODIGOBARRA and
    ''' its Tag against CODPRODUCTO, and TextBox2.Tag is the client key.
    ''' </summary>
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents dgDetalle As System.Windows.Forms.DataGrid
    Friend WithEvents TxtMoneda3 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda4 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda5 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda6 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda17 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda18 As TxtMoneda.TxtMoneda
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtMoneda19 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda20 As TxtMoneda.TxtMoneda
    Friend WithEvents TxtMoneda21 As TxtMoneda.TxtMoneda

    ''' <summary>
    ''' Provides the database lookups and rounding helpers called by both calculation routines.
    ''' </summary>
    Dim sentFuncion As Funcion.Funcion
    ''' <summary>
    ''' Late-bound; only its Tables collection is used here, to attach detPresupuestoVentas once.
    ''' </summary>
    Dim myDataSet As Object
    Dim detPresupuestoVentas As DataTable
    ''' <summary>
    ''' Linea is the 1-based number of the line being edited, and EstadoDetalle = 2 marks edit mode;
    ''' both go back to 0 once the edit is stored.
    ''' </summary>
    Dim Linea, EstadoDetalle As Integer
    Dim precioventalista As Decimal
    ''' <summary>
    ''' Decimal places for line amounts. At 0, the line discount and the taxed total go through the
    ''' rounding helper; otherwise the line discount is stored unrounded.
    ''' </summary>
    Dim canDecimales As Integer
    Dim ultimocosto As Decimal
    ''' <summary>
    ''' precionetociva holds the last discounted unit price, rounded to 2 places, and is written to
    ''' the precioventanetoiva column.
    ''' </summary>
    Dim precionetociva, preciobrutosiva As Decimal

    ''' <summary>
    ''' Builds or updates one detail line from the input boxes, then refreshes totals. Text is
    ''' converted to Decimal implicitly, so a non-numeric entry raises a cast error before the table
    ''' is touched. The steps run in order: tax choice, discount choice, unit and line discount,
    ''' exempt or taxed amounts, row write.
    ''' </summary>
    Private Sub MakeDataSet()

        '01:PRECIO NETO S/IVA, BRUTO C/DESCUENTO.
        '02:COSTO ULTIMO-IMPORTADO,BRUTO S/IVA
        Dim recPrecioNetoGravSinIva As Decimal = TxtMoneda3.Text
        Dim recPrecioBrutoGrav_E As Decimal = TxtMoneda4.Text
        preciobrutosiva = TxtMoneda4.Text
        Dim recPrecioBrutoGrav As Decimal = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        Dim recprecioventaneto As Decimal
        ' Average cost is looked up by product key in TextBox9.Tag, while the commission, product
        ' and currency lookups below match TextBox9.Text against the barcode column.
        Dim recCostoPromedio As Decimal = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        Dim preciolistaiva As Decimal = TxtMoneda19.Text
        Dim preciolistasiniva As Decimal = TxtMoneda20.Text

        Dim porcendescuento As Decimal = TxtMoneda17.Text
        Dim porcendescuentoConStock As Decimal = TxtMoneda21.Text
        Dim recPorIva As Decimal = TxtMoneda22.Text
        Dim recPorIvaDesc As Decimal = TxtMoneda23.Text

        Dim recPorcenDesc, recIva, recIvaDesc As Decimal
        Dim recPrecioExe, recDescuento, recGrav, recGravDesc As Decimal
        Dim recPrecioNetoConIva As Decimal

        ' Chooses the divisor for the net price (recPrecioNetoConIva) and the tax rate (recIva). A
        ' client flagged exempt gets 0 for both, which gives zero tax and skips the later
        ' division. Taxed items with CALCIVA = 1 use TxtMoneda23 and TxtMoneda22; every other case
        ' uses the list values.
        If CALCIVA = 1 Then
            If (sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1) Then
                recPrecioNetoConIva = 0 : recIva = 0
            Else
                If TxtMoneda6.Text = 0 Then 'Exenta o Gravada
                    recPrecioNetoConIva = preciolistasiniva : recIva = preciolistaiva
                Else
                    recPrecioNetoConIva = recPorIvaDesc : recIva = recPorIva
                End If
            End If
        Else
            recPrecioNetoConIva = preciolistasiniva : recIva = preciolistaiva
        End If

        ' CALCDESC = 1 takes the percentage from TxtMoneda17; any other value takes it from
        ' TxtMoneda21.
        If (CALCDESC = 1) Then recPorcenDesc = porcendescuento Else recPorcenDesc = porcendescuentoConStock


        ' Unit discount, rounded to canDecimales; for example, a price of 150 with a 10 % discount
        ' gives 15.
        Dim recDescuento_E As Decimal = recPrecioBrutoGrav_E * recPorcenDesc / 100
        recDescuento_E = Math.Round(recDescuento_E, canDecimales)

        ' The line discount is quantity times unit discount: quantity 3, price 150 and 10 % give
        ' 45. With zero decimals it is passed through the helper; otherwise it is kept unrounded.
        If canDecimales = 0 Then

            recDescuento = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(
                recPrecioNetoGravSinIva * (recPrecioBrutoGrav_E * recPorcenDesc / 100), canDecimales)
        Else

            recDescuento = (recPrecioNetoGravSinIva * recPrecioBrutoGrav_E * recPorcenDesc) / 100
        End If

        ' Discounted unit price, 150 - 15 = 135 in the example, passed to the helper with 2
        ' decimals whatever canDecimales is.
        precionetociva = recPrecioBrutoGrav_E - (recPrecioBrutoGrav_E * recPorcenDesc / 100)
        precionetociva = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(precionetociva, 2)

        ' TxtMoneda6 is read here, before the TextoSQL call below passes it recGravDesc; a zero
        ' picks the exempt path.
        If TxtMoneda6.Text = 0 Then 'Exenta o Gravada
            ' The exempt amount is quantity times the undiscounted price (3 × 150 = 450); the
            ' taxed fields and the tax stay zero.
            recPrecioExe = recPrecioNetoGravSinIva * recPrecioBrutoGrav_E
            recGrav = 0
            recGravDesc = 0
            recIvaDesc = 0
            ' recprecioventaneto is a fresh local still at zero here, so the net unit price is
            ' always set to price minus the rounded unit discount.
            If recprecioventaneto = 0 Then
                recprecioventaneto = recPrecioBrutoGrav_E - (recDescuento_E)
            End If

        Else
            recPrecioExe = 0 'Exonerado
            ' Taxed amount before discount, 450 in the example; recGravDesc is the discounted
            ' total, 3 × 135 = 405, passed through the helper with canDecimales.
            recGrav = recPrecioNetoGravSinIva * recPrecioBrutoGrav_E
            If canDecimales = 0 Then
                recGravDesc = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(recPrecioNetoGravSinIva * (recPrecioBrutoGrav_E - (recPrecioBrutoGrav_E * recPorcenDesc / 100)), canDecimales)
            Else
                recGravDesc = recPrecioNetoGravSinIva * precionetociva
                recGravDesc = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(recGravDesc, canDecimales)
            End If


            If recprecioventaneto = 0 Then
                recprecioventaneto = recPrecioBrutoGrav_E - (recDescuento_E)
            End If

            ' When TextBox11 reads 1, the net unit price is divided by the divisor chosen above,
            ' e.g. 135 / 1.1 ≈ 122.727 before rounding; a zero divisor (exempt client) only
            ' rounds.
            If TextBox11.Text = 1 Then

                If recPrecioNetoConIva <> 0 Then
                    recprecioventaneto = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(recprecioventaneto / recPrecioNetoConIva, canDecimales)
                Else
                    recprecioventaneto = sentFuncion.Ajuste_Porque_El_De_Arria_No_Funciona_Para_Dolares(recprecioventaneto, canDecimales)
                End If

            End If
            ' Tax is quantity × net unit price × rate / 100; with 3, 122.73 and 10 % it comes to
            ' 36.819.
            recIvaDesc = recPrecioNetoGravSinIva * recprecioventaneto * recIva / 100
        End If

        ' Attaches the table to myDataSet only when it is missing, since adding a second table
        ' with the same name would throw.
        If myDataSet.Tables.Contains("detPresupuestoVentas") = False Then
            myDataSet.Tables.Add(detPresupuestoVentas)
        End If

        ' The row fill below copies the Text of TxtMoneda5 and TxtMoneda6 into Exenta and
        ' GravadaBruta, so these calls must come first.
        TxtMoneda18.Text = ultimocosto
        TxtMoneda5.TextoSQL(recPrecioExe)
        TxtMoneda6.TextoSQL(recGravDesc)

        If EstadoDetalle = 2 Then

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventabruto") = TxtMoneda4.Text


            detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventanetoiva") = precionetociva

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventaneto") = recprecioventaneto


            detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventalista") = precioventalista

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Exenta") = TxtMoneda5.Text

            ' Gravada keeps the total before discount, while GravadaBruta takes the discounted
            ' amount now in TxtMoneda6.
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Gravada") = recGrav
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("GravadaBruta") = TxtMoneda6.Text

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Iva") = recIvaDesc

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("PorIva") = recIva
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("PorDesc") = recPorcenDesc
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Descuento") = recDescuento

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Costopromedio") = recCostoPromedio
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Eliminado") = 0

            ' The commission, product code and currency each come from a separate barcode lookup
            ' through Validar_Tabla with the same key.
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Porcencomi") =
                                sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("CodProducto") =
                                sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("CodMoneda") =
                                sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            ' Leaves edit mode so that the next call appends a new line.
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            ' NumFila is the 1-based line number stored in Lin. The new row is added first and
            ' then filled through index NumFila - 1, which is the appended row because Add puts it
            ' at the end.
            Dim NumFila As Integer = detPresupuestoVentas.Rows.Count + 1
            Dim Fila As DataRow = detPresupuestoVentas.NewRow

            Fila.Item("Lin") = NumFila
            detPresupuestoVentas.Rows.Add(Fila)

            detPresupuestoVentas.Rows(NumFila - 1).Item("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(NumFila - 1).Item("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(NumFila - 1).Item("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(NumFila - 1).Item("precioventabruto") = TxtMoneda4.Text


            detPresupuestoVentas.Rows(NumFila - 1).Item("precioventanetoiva") = precionetociva

            detPresupuestoVentas.Rows(NumFila - 1).Item("precioventaneto") = recprecioventaneto

            detPresupuestoVentas.Rows(NumFila - 1).Item("precioventalista") = precioventalista

            detPresupuestoVentas.Rows(NumFila - 1).Item("Exenta") = TxtMoneda5.Text

            detPresupuestoVentas.Rows(NumFila - 1).Item("Gravada") = recGrav
            detPresupuestoVentas.Rows(NumFila - 1).Item("GravadaBruta") = TxtMoneda6.Text

            detPresupuestoVentas.Rows(NumFila - 1).Item("Iva") = recIvaDesc

            detPresupuestoVentas.Rows(NumFila - 1).Item("PorIva") = recIva
            detPresupuestoVentas.Rows(NumFila - 1).Item("PorDesc") = recPorcenDesc

            detPresupuestoVentas.Rows(NumFila - 1).Item("Descuento") = recDescuento

            detPresupuestoVentas.Rows(NumFila - 1).Item("UltimoCosto") = TxtMoneda18.Text

            detPresupuestoVentas.Rows(NumFila - 1).Item("Costopromedio") = recCostoPromedio
            detPresupuestoVentas.Rows(NumFila - 1).Item("Eliminado") = 0

            detPresupuestoVentas.Rows(NumFila - 1).Item("Porcencomi") =
                                sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

            detPresupuestoVentas.Rows(NumFila - 1).Item("CodProducto") =
                                sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detPresupuestoVentas.Rows(NumFila - 1).Item("CodMoneda") =
                                sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)


        End If
        ' Totals are recomputed after every add or edit.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Follows MakeDataSet step for step, with the same inputs, columns, shared fields and final
    ''' MakeTotales call, except that every rounding goes through sentFuncion.Ajuste.
    ''' </summary>
    Private Sub MakeDataSet_AL_19102023()

        '01:PRECIO NETO S/IVA, BRUTO C/DESCUENTO.
        '02:COSTO ULTIMO-IMPORTADO,BRUTO S/IVA
        Dim recPrecioNetoGravSinIva As Decimal = TxtMoneda3.Text
        Dim recPrecioBrutoGrav_E As Decimal = TxtMoneda4.Text
        preciobrutosiva = TxtMoneda4.Text
        Dim recPrecioBrutoGrav As Decimal = TxtMoneda6.Text
        ultimocosto = TxtMoneda18.Text
        Dim recprecioventaneto As Decimal
        Dim recCostoPromedio As Decimal = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
        Dim preciolistaiva As Decimal = TxtMoneda19.Text
        Dim preciolistasiniva As Decimal = TxtMoneda20.Text

        Dim porcendescuento As Decimal = TxtMoneda17.Text
        Dim porcendescuentoConStock As Decimal = TxtMoneda21.Text
        Dim recPorIva As Decimal = TxtMoneda22.Text
        Dim recPorIvaDesc As Decimal = TxtMoneda23.Text

        Dim recPorcenDesc, recIva, recIvaDesc As Decimal
        Dim recPrecioExe, recDescuento, recGrav, recGravDesc As Decimal
        Dim recPrecioNetoConIva As Decimal

        If CALCIVA = 1 Then
            If (sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, EmpCodigo, True) = 1) Then
                recPrecioNetoConIva = 0 : recIva = 0
            Else
                If TxtMoneda6.Text = 0 Then 'Exenta o Gravada
                    recPrecioNetoConIva = preciolistasiniva : recIva = preciolistaiva
                Else
                    recPrecioNetoConIva = recPorIvaDesc : recIva = recPorIva
                End If
            End If
        Else
            recPrecioNetoConIva = preciolistasiniva : recIva = preciolistaiva
        End If

        If (CALCDESC = 1) Then recPorcenDesc = porcendescuento Else recPorcenDesc = porcendescuentoConStock


        Dim recDescuento_E As Decimal = recPrecioBrutoGrav_E * recPorcenDesc / 100
        recDescuento_E = Math.Round(recDescuento_E, canDecimales)

        If canDecimales = 0 Then

            recDescuento = sentFuncion.Ajuste(
                recPrecioNetoGravSinIva * (recPrecioBrutoGrav_E * recPorcenDesc / 100), canDecimales)
        Else

            recDescuento = (recPrecioNetoGravSinIva * recPrecioBrutoGrav_E * recPorcenDesc) / 100
        End If

        precionetociva = recPrecioBrutoGrav_E - (recPrecioBrutoGrav_E * recPorcenDesc / 100)
        precionetociva = sentFuncion.Ajuste(precionetociva, 2)

        ' As in MakeDataSet, TxtMoneda6 is tested before TextoSQL below passes it the discounted
        ' taxed total.
        If TxtMoneda6.Text = 0 Then 'Exenta o Gravada
            recPrecioExe = recPrecioNetoGravSinIva * recPrecioBrutoGrav_E
            recGrav = 0
            recGravDesc = 0
            recIvaDesc = 0
            If recprecioventaneto = 0 Then
                recprecioventaneto = recPrecioBrutoGrav_E - (recDescuento_E)
            End If

        Else
            recPrecioExe = 0 'Exonerado
            recGrav = recPrecioNetoGravSinIva * recPrecioBrutoGrav_E
            If canDecimales = 0 Then
                recGravDesc = sentFuncion.Ajuste(recPrecioNetoGravSinIva * (recPrecioBrutoGrav_E - (recPrecioBrutoGrav_E * recPorcenDesc / 100)), canDecimales)
            Else
                recGravDesc = recPrecioNetoGravSinIva * precionetociva
                recGravDesc = sentFuncion.Ajuste(recGravDesc, canDecimales)
            End If


            If recprecioventaneto = 0 Then
                recprecioventaneto = recPrecioBrutoGrav_E - (recDescuento_E)
            End If

            If TextBox11.Text = 1 Then

                If recPrecioNetoConIva <> 0 Then
                    ' Divides the net unit price by the chosen divisor and rounds with Ajuste; a
                    ' zero divisor only rounds.
                    recprecioventaneto = sentFuncion.Ajuste(recprecioventaneto / recPrecioNetoConIva, canDecimales)
                Else
                    recprecioventaneto = sentFuncion.Ajuste(recprecioventaneto, canDecimales)
                End If

            End If
            recIvaDesc = recPrecioNetoGravSinIva * recprecioventaneto * recIva / 100
        End If

        If myDataSet.Tables.Contains("detPresupuestoVentas") = False Then
            myDataSet.Tables.Add(detPresupuestoVentas)
        End If

        TxtMoneda18.Text = ultimocosto
        TxtMoneda5.TextoSQL(recPrecioExe)
        TxtMoneda6.TextoSQL(recGravDesc)

        ' Edit mode targets index Linea - 1 and clears Linea and EstadoDetalle when done.
        If EstadoDetalle = 2 Then

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventabruto") = TxtMoneda4.Text


            detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventanetoiva") = precionetociva

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventaneto") = recprecioventaneto


            detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventalista") = precioventalista

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Exenta") = TxtMoneda5.Text

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Gravada") = recGrav
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("GravadaBruta") = TxtMoneda6.Text

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Iva") = recIvaDesc

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("PorIva") = recIva
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("PorDesc") = recPorcenDesc
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Descuento") = recDescuento

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Costopromedio") = recCostoPromedio
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Eliminado") = 0

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("Porcencomi") =
                                sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

            detPresupuestoVentas.Rows(Me.Linea - 1).Item("CodProducto") =
                                sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detPresupuestoVentas.Rows(Me.Linea - 1).Item("CodMoneda") =
                                sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            ' The append path numbers the new line as the current row count + 1.
            Dim NumFila As Integer = detPresupuestoVentas.Rows.Count + 1
            Dim Fila As DataRow = detPresupuestoVentas.NewRow

            Fila.Item("Lin") = NumFila
            detPresupuestoVentas.Rows.Add(Fila)

            detPresupuestoVentas.Rows(NumFila - 1).Item("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(NumFila - 1).Item("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(NumFila - 1).Item("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(NumFila - 1).Item("precioventabruto") = TxtMoneda4.Text


            detPresupuestoVentas.Rows(NumFila - 1).Item("precioventanetoiva") = precionetociva

            detPresupuestoVentas.Rows(NumFila - 1).Item("precioventaneto") = recprecioventaneto

            detPresupuestoVentas.Rows(NumFila - 1).Item("precioventalista") = precioventalista

            detPresupuestoVentas.Rows(NumFila - 1).Item("Exenta") = TxtMoneda5.Text

            detPresupuestoVentas.Rows(NumFila - 1).Item("Gravada") = recGrav
            detPresupuestoVentas.Rows(NumFila - 1).Item("GravadaBruta") = TxtMoneda6.Text

            detPresupuestoVentas.Rows(NumFila - 1).Item("Iva") = recIvaDesc

            detPresupuestoVentas.Rows(NumFila - 1).Item("PorIva") = recIva
            detPresupuestoVentas.Rows(NumFila - 1).Item("PorDesc") = recPorcenDesc

            detPresupuestoVentas.Rows(NumFila - 1).Item("Descuento") = recDescuento

            detPresupuestoVentas.Rows(NumFila - 1).Item("UltimoCosto") = TxtMoneda18.Text

            detPresupuestoVentas.Rows(NumFila - 1).Item("Costopromedio") = recCostoPromedio
            detPresupuestoVentas.Rows(NumFila - 1).Item("Eliminado") = 0

            detPresupuestoVentas.Rows(NumFila - 1).Item("Porcencomi") =
                                sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

            detPresupuestoVentas.Rows(NumFila - 1).Item("CodProducto") =
                                sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)
            detPresupuestoVentas.Rows(NumFila - 1).Item("CodMoneda") =
                                sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS",
                                "CODIGOBARRA", TextBox9.Text, EmpCodigo, True)

        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Defines how dgDetalle shows the table: seven columns in a fixed order and width, sorting
    ''' off, and the grid read-only, so lines change only through the input boxes and MakeDataSet.
    ''' Table columns not listed here, such as tax, discount or cost, stay in the table but are not
    ''' displayed.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim ts1 As New DataGridTableStyle()
        ' Must equal the table's name for the grid to apply this style.
        ts1.MappingName = "detPresupuestoVentas"

        ts1.AlternatingBackColor = Color.LightGray

        ' With sorting off, the grid order stays the same as the table's row order, which Lin and
        ' the Linea - 1 indexing follow.
        ts1.AllowSorting = False
        Dim nCol As DataGridTextBoxColumn
        nCol = New DataGridTextBoxColumn
        nCol.MappingName = "Lin"
        ' The line-number column has no header text.
        nCol.HeaderText = ""
        nCol.Width = 25
        ts1.GridColumnStyles.Add(nCol)

        nCol = New DataGridTextBoxColumn
        nCol.MappingName = "Codigo"
        nCol.HeaderText = "Codigo"
        nCol.Width = 90
        ts1.GridColumnStyles.Add(nCol)

        nCol = New DataGridTextBoxColumn
        nCol.MappingName = "Descripcion"
        nCol.HeaderText = "Descripción"
        nCol.Width = 220
        ts1.GridColumnStyles.Add(nCol)

        nCol = New DataGridTextBoxColumn
        nCol.MappingName = "Cantidad"
        nCol.HeaderText = "Cantidad"
        nCol.Width = 70
        ts1.GridColumnStyles.Add(nCol)

        nCol = New DataGridTextBoxColumn
        nCol.MappingName = "Precioventabruto"
        nCol.HeaderText = "Precio"
        nCol.Width = 70
        ts1.GridColumnStyles.Add(nCol)

        nCol = New DataGridTextBoxColumn
        nCol.MappingName = "Exenta"
        nCol.HeaderText = "Exenta"
        nCol.Width = 70
        ts1.GridColumnStyles.Add(nCol)

        nCol = New DataGridTextBoxColumn
        nCol.MappingName = "Gravada"
        nCol.HeaderText = "Gravada"
        nCol.Width = 90
        ts1.GridColumnStyles.Add(nCol)


        ts1.SelectionBackColor = Color.PaleGreen

        dgDetalle.ReadOnly = True

        ' Clearing first lets this run more than once, because the collection rejects a second
        ' style with the same mapping name.
        dgDetalle.TableStyles.Clear()

        dgDetalle.TableStyles.Add(ts1)

    End Sub

End Class
End Namespace

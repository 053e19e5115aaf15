' Builds and updates the line items of a detail table from the form's entry fields, and styles the
' grid that shows them. MakeDataSet and MakeDataSetal_11082018 share one flow. They read quantity,
' price and percentage fields, then pick the Iva and discount percentages from CALCIVA, CALCDESC
' and the client's CLIENTEEXENTO flag. They split the line into an exempt or taxed amount, then
' overwrite the row chosen by Linea when EstadoDetalle is 2 or append a numbered row, and finally
' call MakeTotales. MakeDataStyle and MakeDataStyleConColor give dgDetalle the same seven visible
' columns; the second swaps in a ColorGrilla column for Exenta while cmdGrabar shows a save
' caption. Option Compare Text makes this file's string comparisons, such as that caption check,
' ignore case.
Option Compare Text

Imports BD.Datos
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports Funcion
Imports System.Drawing.Printing
Imports WinPopup

Namespace stock
Partial Public Class PresupuestoVentaTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used for every database lookup here (Validar_Tabla, TraeImporte) and for Ajuste rounding;
    ''' ReadOnly means it cannot be reassigned outside construction.
    ''' </summary>
    Private ReadOnly sentFuncion As Funcion.Funcion
    ''' <summary>
    ''' Typed as Object, so Tables and its members are resolved at run time; both row builders add
    ''' detPresupuestoVentas to it the first time it is missing.
    ''' </summary>
    Private myDataSet As Object

#Region "Procedimentos Privados"

    ''' <summary>
    ''' Same flow as MakeDataSet, with different rounding. The net price is built from the rounded
    ''' Descuento, divided and then passed through Ajuste, and Iva is left unadjusted. Average cost
    ''' is not looked up here, so Costopromedio is written as 0.
    ''' </summary>
    Private Sub MakeDataSetal_11082018()

        ' CType from text to Decimal throws on an empty or non-numeric field, so every TxtMoneda
        ' field read here must hold a number before this runs.
        Dim cantidad As Decimal = CType(TxtMoneda3.Text, Decimal)
        Dim PrecioBruto As Decimal = CType(TxtMoneda4.Text, Decimal)
        Dim exentas As Decimal
        Dim gravadas As Decimal
        Dim iva As Decimal
        Dim gravada As Decimal = CType(TxtMoneda6.Text, Decimal)
        ' ultimocosto is form state, not a local; it is written back to TxtMoneda18 below and
        ' stored from there as UltimoCosto.
        ultimocosto = CType(TxtMoneda18.Text, Decimal)
        Dim cosprom As Decimal
        Dim porcomision As Decimal
        Dim precioventanetoaux As Decimal
        Dim precioVentaNeto As Decimal = 0
        Dim Descuento As Decimal
        Dim porcentajeiva As Decimal
        Dim porcentajeadicional As Decimal
        Dim porentreven As Decimal = CType(TxtMoneda19.Text, Decimal)
        Dim probene As Decimal = CType(TxtMoneda20.Text, Decimal)
        Dim porcentajeAAplicar As Decimal
        Dim porcentajeaplicadicional As Decimal
        Dim porcentajeaplicardesc As Decimal
        Dim porcentajeaplicar As Decimal
        Dim porventas As Decimal = CType(TxtMoneda17.Text, Decimal)
        porcentajeaplicar = CType(TxtMoneda21.Text, Decimal)
        porcentajeiva = CType(TxtMoneda22.Text, Decimal)
        porcentajeadicional = CType(TxtMoneda23.Text, Decimal)

        ' Picks the Iva percentage (porcentajeAAplicar) and the divisor
        ' (porcentajeaplicadicional). With CALCIVA off, or for a line whose TxtMoneda6 is 0, the
        ' pair comes from TxtMoneda19/TxtMoneda20. Otherwise it comes from
        ' TxtMoneda22/TxtMoneda23, unless the client lookup by TextBox2.Tag returns 1.
        If CALCIVA = 1 Then
            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, CType(EmpCodigo, String), True) = 1 Then
                ' Nothing assigned to a Decimal is 0, so this client gets a zero Iva percentage
                ' and no division of the net price further down.
                porcentajeaplicadicional = Nothing
                porcentajeAAplicar = Nothing
            Else
                ' TxtMoneda6 acts as the taxed/exempt switch on input: zero means exempt. It must
                ' be read before TextoSQL overwrites it with the line total further down.
                If CType(TxtMoneda6.Text, Double) = 0 Then
                    porcentajeaplicadicional = probene
                    porcentajeAAplicar = porentreven
                Else
                    porcentajeaplicadicional = porcentajeadicional
                    porcentajeAAplicar = porcentajeiva
                End If
            End If
        Else
            porcentajeaplicadicional = probene
            porcentajeAAplicar = porentreven
        End If

        ' The discount percentage comes from TxtMoneda17 when CALCDESC is 1 and from TxtMoneda21
        ' otherwise; it is stored as PorDesc.
        If CALCDESC = 1 Then
            porcentajeaplicardesc = porventas
        Else
            porcentajeaplicardesc = porcentajeaplicar
        End If
        ' Per-unit discount, rounded, used only to derive the net price. Example: PrecioBruto 1000
        ' at 10% gives 100.
        Descuento = PrecioBruto * porcentajeaplicardesc / 100
        Descuento = Math.Round(Descuento, canDecimales)
        ' Whole-line discount, unrounded, stored in the Descuento column. Example: 3 units × 1000
        ' × 10 / 100 = 300.
        porcomision = cantidad * PrecioBruto * porcentajeaplicardesc / 100

        ' Exempt line: the full quantity × price goes to exentas and Iva is 0.
        If CType(TxtMoneda6.Text, Double) = 0 Then
            exentas = cantidad * PrecioBruto
            gravadas = 0
            iva = 0
            ' precioVentaNeto starts at 0, so this test always passes and net = PrecioBruto −
            ' Descuento (1000 − 100 = 900).
            If precioVentaNeto = 0 Then
                precioVentaNeto = PrecioBruto - Descuento
            End If
        Else
            exentas = 0
            gravadas = cantidad * PrecioBruto
            If precioVentaNeto = 0 Then precioVentaNeto = PrecioBruto - Descuento
            ' Only when TextBox11 holds 1 is the net price divided by porcentajeaplicadicional. A
            ' zero divisor is skipped (comparing a Decimal with Nothing tests for 0), so an exempt
            ' client never divides.
            If CType(Me.TextBox11.Text, Double) = 1 Then
                If porcentajeaplicadicional <> Nothing Then
                    ' Example: 900 / 1.1 = 818.1818…, rounded to canDecimales 2 gives 818.18, then
                    ' passed through Ajuste.
                    precioVentaNeto = Math.Round(precioVentaNeto / porcentajeaplicadicional, canDecimales)
                    precioVentaNeto = sentFuncion.Ajuste(precioVentaNeto, canDecimales)
                Else
                    precioVentaNeto = sentFuncion.Ajuste(precioVentaNeto, canDecimales)
                End If
            End If
            ' Iva is computed from the already rounded net price. Example: 3 × 818.18 × 10 / 100 =
            ' 245.454, stored without further rounding.
            iva = (cantidad * precioVentaNeto * porcentajeAAplicar) / 100
        End If
        'Aqui cargamos en el detalle
        If Me.myDataSet.Tables().Contains("detPresupuestoVentas") = False Then
            ' Attaches the form's detPresupuestoVentas table to myDataSet once; later calls find
            ' it by name and skip this.
            Me.myDataSet.Tables.Add(Me.detPresupuestoVentas)
        End If
        TxtMoneda18.Text = CType(ultimocosto, String)
        ' The Exenta and Gravada columns are filled from these two controls' Text after these
        ' calls, not from the locals directly.
        TxtMoneda5.TextoSQL(exentas)
        TxtMoneda6.TextoSQL(gravadas)
        ' EstadoDetalle 2 edits an existing row; Linea is 1-based, so it must lie between 1 and
        ' the row count. Any other value appends a new row.
        If Me.EstadoDetalle = 2 Then
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Codigo") = Me.TextBox9.Text
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Descripcion") = Me.TextBox10.Text
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Cantidad") = CType(TxtMoneda3.Text, String)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventabruto") = CType(TxtMoneda4.Text, String)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventaneto") = precioVentaNeto
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventalista") = precioventalista
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Exenta") = CType(TxtMoneda5.Text, String)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Gravada") = CType(TxtMoneda6.Text, String)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Iva") = iva
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("PorIva") = porcentajeAAplicar
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("PorDesc") = porcentajeaplicardesc

            ' Receives the whole-line amount porcomision, not the per-unit Descuento.
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Descuento") = porcomision
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("UltimoCosto") = CType(TxtMoneda18.Text, String)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Costopromedio") = cosprom
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Eliminado") = 0
            ' Three separate lookups in PRODUCTOS by the barcode typed in TextBox9 for company
            ' EmpCodigo fill Porcencomi, CodProducto and CodMoneda.
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
            ' Clearing both to 0 leaves the form in append mode, so the next call adds a row
            ' instead of editing this one again.
            Me.Linea = Nothing
            Me.EstadoDetalle = Nothing
        Else
            ' Lin numbers rows 1, 2, 3… from the current count. Example: with 4 rows the new row
            ' gets Lin 5 and sits at index 4.
            Dim nRows As Integer = Me.detPresupuestoVentas.Rows.Count + 1
            Dim drNew As DataRow = Me.detPresupuestoVentas.NewRow
            drNew("Lin") = nRows
            ' The row is added first and then filled by index nRows − 1, which is the row just
            ' appended to the end.
            Me.detPresupuestoVentas.Rows.Add(drNew)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Codigo") = Me.TextBox9.Text
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Descripcion") = Me.TextBox10.Text
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Cantidad") = CType(TxtMoneda3.Text, String)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("precioventabruto") = CType(TxtMoneda4.Text, String)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("precioventaneto") = precioVentaNeto
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("precioventalista") = precioventalista
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Exenta") = CType(TxtMoneda5.Text, String)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Gravada") = CType(TxtMoneda6.Text, String)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Iva") = iva
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("PorIva") = porcentajeAAplicar
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("PorDesc") = porcentajeaplicardesc
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Descuento") = porcomision
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("UltimoCosto") = CType(TxtMoneda18.Text, String)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Costopromedio") = cosprom
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Eliminado") = 0
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
        End If
        ' Runs only after the row is written, so it sees the new or edited line.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' The row builder used here. Unlike MakeDataSetal_11082018, it looks up Costopromedio, keeps
    ''' the net price unrounded until Iva is calculated, and applies Ajuste to Iva.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim cantidad As Decimal = CType(TxtMoneda3.Text, Decimal)
        Dim PrecioBruto As Decimal = CType(TxtMoneda4.Text, Decimal)
        Dim exentas As Decimal
        Dim gravadas As Decimal
        Dim iva As Decimal
        Dim gravada As Decimal = CType(TxtMoneda6.Text, Decimal)
        ultimocosto = CType(TxtMoneda18.Text, Decimal)
        ' Average cost is read from PRODUCTOS by the product code held in TextBox9.Tag, whereas
        ' the lookups below use the barcode in TextBox9.Text.
        Dim cosprom As Decimal = CType(sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo), Decimal)
        Dim porcomision As Decimal
        Dim precioventanetoaux As Decimal
        Dim precioVentaNeto As Decimal
        Dim Descuento As Decimal
        Dim porcentajeiva As Decimal
        Dim porcentajeadicional As Decimal
        Dim porentreven As Decimal = CType(TxtMoneda19.Text, Decimal)
        Dim probene As Decimal = CType(TxtMoneda20.Text, Decimal)
        Dim porcentajeAAplicar As Decimal
        Dim porcentajeaplicadicional As Decimal
        Dim porcentajeaplicardesc As Decimal
        Dim porcentajeaplicar As Decimal
        Dim porventas As Decimal = CType(TxtMoneda17.Text, Decimal)
        porcentajeaplicar = CType(TxtMoneda21.Text, Decimal)
        porcentajeiva = CType(TxtMoneda22.Text, Decimal)
        porcentajeadicional = CType(TxtMoneda23.Text, Decimal)


        If CALCIVA = 1 Then
            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, CType(EmpCodigo, String), True) = 1 Then
                porcentajeaplicadicional = Nothing
                porcentajeAAplicar = Nothing
            Else
                If CType(TxtMoneda6.Text, Double) = 0 Then
                    porcentajeaplicadicional = probene
                    porcentajeAAplicar = porentreven
                Else
                    porcentajeaplicadicional = porcentajeadicional
                    porcentajeAAplicar = porcentajeiva
                End If
            End If
        Else
            porcentajeaplicadicional = probene
            porcentajeAAplicar = porentreven
        End If

        If CALCDESC = 1 Then
            porcentajeaplicardesc = porventas
        Else
            porcentajeaplicardesc = porcentajeaplicar
        End If
        Descuento = PrecioBruto * porcentajeaplicardesc / 100
        Descuento = Math.Round(Descuento, canDecimales)
        porcomision = cantidad * PrecioBruto * porcentajeaplicardesc / 100

        If CType(TxtMoneda6.Text, Double) = 0 Then
            exentas = cantidad * PrecioBruto
            gravadas = 0
            iva = 0
            If precioVentaNeto = 0 Then
                precioVentaNeto = PrecioBruto - Descuento
            End If
        Else
            exentas = 0
            gravadas = cantidad * PrecioBruto
            ' Here the net price uses the unrounded discount. Example: 1000 − 1000 × 10 / 100 =
            ' 900.
            If precioVentaNeto = 0 Then precioVentaNeto = PrecioBruto - ((PrecioBruto * porcentajeaplicardesc) / 100)
            If CType(TextBox11.Text, Double) = 1 Then
                If porcentajeaplicadicional <> 0 Then
                    ' With a nonzero divisor, the net price is recomputed and left unrounded.
                    ' Example: 900 / 1.1 = 818.1818…
                    precioVentaNeto = (PrecioBruto - ((PrecioBruto * porcentajeaplicardesc) / 100)) / porcentajeaplicadicional
                Else
                    precioVentaNeto = sentFuncion.Ajuste(precioVentaNeto, canDecimales)
                End If
            End If
            ' Iva is taken from the unrounded net price and then adjusted. Example: 3 × 818.1818…
            ' × 10 / 100 = 245.4545… before Ajuste. Moving the rounding on the next line above
            ' this one would change Iva.
            iva = sentFuncion.Ajuste(((cantidad * precioVentaNeto * porcentajeAAplicar) / 100), canDecimales)
            ' Only now is the stored net price rounded. Example: 818.1818… becomes 818.18 with
            ' canDecimales 2.
            precioVentaNeto = Math.Round(precioVentaNeto, canDecimales)
        End If
        'Aqui cargamos en el detalle
        If Me.myDataSet.Tables().Contains("detPresupuestoVentas") = False Then
            Me.myDataSet.Tables.Add(Me.detPresupuestoVentas)
        End If
        TxtMoneda18.Text = CType(ultimocosto, String)
        TxtMoneda5.TextoSQL(exentas)
        TxtMoneda6.TextoSQL(gravadas)
        ' Same edit-or-append step as the other builder, so the same 1-based Linea rule applies.
        If Me.EstadoDetalle = 2 Then
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Codigo") = Me.TextBox9.Text
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Descripcion") = Me.TextBox10.Text
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Cantidad") = CType(TxtMoneda3.Text, String)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventabruto") = CType(TxtMoneda4.Text, String)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventaneto") = precioVentaNeto
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("precioventalista") = precioventalista
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Exenta") = CType(TxtMoneda5.Text, String)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Gravada") = CType(TxtMoneda6.Text, String)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Iva") = iva
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("PorIva") = porcentajeAAplicar
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("PorDesc") = porcentajeaplicardesc

            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Descuento") = porcomision
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("UltimoCosto") = CType(TxtMoneda18.Text, String)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Costopromedio") = cosprom
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Eliminado") = 0
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
            Me.detPresupuestoVentas.Rows(Me.Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
            Me.Linea = Nothing
            Me.EstadoDetalle = Nothing
        Else
            ' Lin is count + 1 and the new row lands at index nRows − 1, as in the other builder.
            Dim nRows As Integer = Me.detPresupuestoVentas.Rows.Count + 1
            Dim drNew As DataRow = Me.detPresupuestoVentas.NewRow
            drNew("Lin") = nRows
            Me.detPresupuestoVentas.Rows.Add(drNew)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Codigo") = Me.TextBox9.Text
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Descripcion") = Me.TextBox10.Text
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Cantidad") = CType(TxtMoneda3.Text, String)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("precioventabruto") = CType(TxtMoneda4.Text, String)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("precioventaneto") = precioVentaNeto
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("precioventalista") = precioventalista
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Exenta") = CType(TxtMoneda5.Text, String)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Gravada") = CType(TxtMoneda6.Text, String)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Iva") = iva
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("PorIva") = porcentajeAAplicar
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("PorDesc") = porcentajeaplicardesc
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Descuento") = porcomision
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("UltimoCosto") = CType(TxtMoneda18.Text, String)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Costopromedio") = cosprom
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Eliminado") = 0
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
            Me.detPresupuestoVentas.Rows(nRows - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, CType(EmpCodigo, String), True)
        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Shows seven columns of detPresupuestoVentas. The net price, Iva, discount, cost and lookup
    ''' columns stay in the table but are not displayed.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim cm2 As New DataGridTableStyle
        ' The grid applies this style only to a table whose name matches this MappingName.
        cm2.MappingName = "detPresupuestoVentas"
        cm2.AlternatingBackColor = Color.LightGray
        cm2.AllowSorting = False
        Dim tc2 As DataGridTextBoxColumn
        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Lin"
        ' Blank header, so the narrow first column shows just the Lin line number.
        tc2.HeaderText = ""
        tc2.Width = 25
        cm2.GridColumnStyles.Add(tc2)

        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Codigo"
        tc2.HeaderText = "Codigo"
        tc2.Width = 90
        cm2.GridColumnStyles.Add(tc2)

        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Descripcion"
        tc2.HeaderText = "Descripción"
        tc2.Width = 220
        cm2.GridColumnStyles.Add(tc2)

        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Cantidad"
        tc2.HeaderText = "Cantidad"
        tc2.Width = 70
        cm2.GridColumnStyles.Add(tc2)

        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Precioventabruto"
        tc2.HeaderText = "Precio"
        tc2.Width = 70
        cm2.GridColumnStyles.Add(tc2)

        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Exenta"
        tc2.HeaderText = "Exenta"
        tc2.Width = 70
        cm2.GridColumnStyles.Add(tc2)

        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Gravada"
        tc2.HeaderText = "Gravada"
        tc2.Width = 90
        cm2.GridColumnStyles.Add(tc2)

        cm2.SelectionBackColor = Color.PaleGreen
        ' Cells cannot be edited in the grid; rows change only through the entry fields and the
        ' row builders.
        dgDetalle.ReadOnly = True
        ' Clearing first keeps a single style for this table name; the collection does not accept
        ' two styles with the same MappingName.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(cm2)
    End Sub

    ''' <summary>
    ''' Same layout as MakeDataStyle, except that the Exenta column may be a ColorGrilla column,
    ''' depending on cmdGrabar's caption at the time of the call.
    ''' </summary>
    Private Sub MakeDataStyleConColor()
        Dim cm2 As New DataGridTableStyle
        cm2.MappingName = "detPresupuestoVentas"
        cm2.AlternatingBackColor = Color.LightGray
        cm2.AllowSorting = False
        Dim tc2 As DataGridTextBoxColumn
        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Lin"
        tc2.HeaderText = ""
        tc2.Width = 25
        cm2.GridColumnStyles.Add(tc2)

        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Codigo"
        tc2.HeaderText = "Codigo"
        tc2.Width = 90
        cm2.GridColumnStyles.Add(tc2)

        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Descripcion"
        tc2.HeaderText = "Descripción"
        tc2.Width = 220
        cm2.GridColumnStyles.Add(tc2)

        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Cantidad"
        tc2.HeaderText = "Cantidad"
        tc2.Width = 70
        cm2.GridColumnStyles.Add(tc2)

        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Precioventabruto"
        tc2.HeaderText = "Precio"
        tc2.Width = 70
        cm2.GridColumnStyles.Add(tc2)

        ' Under Option Compare Text this caption test ignores case. Or evaluates both comparisons,
        ' and either save caption selects the ColorGrilla column.
        If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
            tc2 = New ColorGrilla
            tc2.MappingName = "Exenta"
            tc2.HeaderText = "Exenta"
            tc2.Width = 70
            cm2.GridColumnStyles.Add(tc2)
        Else
            tc2 = New DataGridTextBoxColumn
            tc2.MappingName = "Exenta"
            tc2.HeaderText = "Exenta"
            tc2.Width = 70
            cm2.GridColumnStyles.Add(tc2)
        End If
        tc2 = New DataGridTextBoxColumn
        tc2.MappingName = "Gravada"
        tc2.HeaderText = "Gravada"
        tc2.Width = 90
        cm2.GridColumnStyles.Add(tc2)

        cm2.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(cm2)
    End Sub
#End Region

#Region "Procedimentos Protegidos"

#End Region

#Region "Procedimentos Públicos"

    ''' <summary>
    ''' Resets the entry area with limpiarDetalle, then puts focus on TextBox9, whose text becomes
    ''' the Codigo of the next row and the barcode used for the product lookups.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

#End Region

End Class
End Namespace

' Computes the totals of the sale detail for this form and sets up what it needs. Default VAT and
' price-priority lookups fill form controls, then drop their bindings. MakeTotales reads the
' shared detVentas rows and reloads TablaIva on each call. It writes display text and comma-to-dot
' SQL strings into the TxtMoneda controls and their Tag values. The descuentogra and descuentoexe
' fields are reset on each call. creaTablaDescuento rebuilds TablaDescuento with one row per
' distinct discount percentage found in detVentas.
Imports Stock.Registrar
Imports Stock.SentClientes
Imports Stock.SentCobrador
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine


Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    'Funciones

    Private Sub IvaPredeterminado()
        Try
            Dim davIVA As New DataSet
            Dim davIva1 As New DataSet
            TextBox12.DataBindings.Clear()
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            ' The dataset is bound to TextBox12 first because the next line reads TextBox12.Text
            ' to look up the rate and coefficient of that VAT code.
            davIVA = sentFuncion.Predeterminado("CODIVA", "NUMIVA", "DESIVA", "IVA", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Add(New Binding("Text", davIVA, "Table.CODIVA"))
            davIva1 = sentIva.DsRecorrerDescripcionVenta(Val(TextBox12.Text), EmpCodigo)
            TxtMoneda22.DataBindings.Add(New Binding("Text", davIva1, "Table.PORCENTAJEIVA"))
            TxtMoneda23.DataBindings.Add(New Binding("Text", davIva1, "Table.COHEFICIENTE"))
            ' Removing the bindings once the values are read leaves them as plain text, so later
            ' edits are not tied to these datasets.
            TxtMoneda22.DataBindings.Clear()
            TxtMoneda23.DataBindings.Clear()
            TxtMoneda22.TextoSQL(TxtMoneda22.Text)
            TxtMoneda23.TextoSQL(TxtMoneda23.Text)
        Catch ex As SqlClient.SqlException
            MsgBox(ex.ToString)
        Finally
            ' This runs even after a caught SqlException, so an error also ends with the
            ' missing-VAT message when the rate box is empty.
            If TxtMoneda22.Text = "" Then
                Mensaje("No existe un IVA predeterminado, por favor ingrese uno")
            End If
        End Try
    End Sub
    Private Sub OrdenPrioridad()
        Try
            Dim davPrioridad As New DataSet
            TextBox14.DataBindings.Clear()
            ' Zero works as a sentinel: if the binding supplies no CODPRIORIDAD, the Tag stays 0
            ' and the Finally block warns.
            TextBox14.Tag = 0
            davPrioridad = sentVentas.OrdenPrioridad("CODPRIORIDAD", "NUMPRIORIDAD", "DESPRIORIDAD", "PRECIOPRIORIDAD", EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("tag", davPrioridad, "Table.CODPRIORIDAD"))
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
            If MsgBox("Desea eliminar la linea del Detalle?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Mensaje("Borrando")
            End If
        End If
    End Sub
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        ' While saving is disabled, grid clicks do nothing beyond moving focus to the New button.
        If cmdGrabar.Enabled = False Then
            cmdNuevo.Focus()
            Exit Sub
        End If

        Try
            Dim dg As DataGrid = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo = dg.HitTest(e.X, e.Y)
            ' Column 0 of the clicked row gives Linea. A click outside any row makes the lookup
            ' throw, and the empty Catch swallows it.
            Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            CargarLinea()
            If TextBox9.Enabled = False Then
                ' When TextBox9 cannot be edited, its Validated handler is called by hand so the
                ' loaded line still goes through that step.
                TextBox9_Validated(Me, Nothing)

            End If
        Catch
        Finally
            If TextBox9.Enabled = False Then
                TxtMoneda29.Focus()
            Else
                TextBox9.Focus()
            End If
        End Try
    End Sub

    Private Sub MakeTotales()

        ' These fields are rebuilt from zero on every call, so repeated calls do not add up.
        descuentogra = 0
        descuentoexe = 0
        Dim f As Integer
        Dim K As Decimal = 0
        Dim Exenta As Decimal
        Dim ExentaTot As Decimal
        Dim N As Decimal = 0
        Dim importeexe As Decimal
        Dim Gravada As Decimal
        Dim Iva As Decimal
        Dim Total As Decimal = 0
        Dim Descuento As Decimal
        Dim Descuento2 As Decimal
        ' TablaIva is fetched again on each call, so its IMPORTE sums start from the fetched
        ' values rather than from an earlier run.
        dsIva2 = sentVentas.DsIva(EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        Dim x As Integer = detVentas.Rows.Count
        Dim Tot As Decimal

        For j = 1 To x
            Tot = detVentas.Rows(j - 1)("Exenta")
            ExentaTot = ExentaTot + Tot
            Tot = detVentas.Rows(j - 1)("Gravada")
            Gravada = Gravada + Tot
            Tot = detVentas.Rows(j - 1)("Iva")
            Iva = Iva + Tot

            ' Rows whose Descuentolinea is exactly 100 add nothing to either discount split or to
            ' the overall Descuento below. The others go to the taxed or the exempt split by
            ' whether their Iva is above zero.
            If detVentas.Rows(j - 1)("Iva") > 0 And detVentas.Rows(j - 1)("Descuentolinea") <> 100 Then
                descuentogra = descuentogra + detVentas.Rows(j - 1)("Descuento")
            End If
            If detVentas.Rows(j - 1)("Iva") = 0 And detVentas.Rows(j - 1)("Descuentolinea") <> 100 Then
                descuentoexe = descuentoexe + detVentas.Rows(j - 1)("Descuento")
            End If

            If detVentas.Rows(j - 1)("descuentolinea") <> 100 Then

                Tot = detVentas.Rows(j - 1)("Descuento")

                Descuento = Descuento + Tot
            End If

            ' Total adds up the cantidad column, not amounts, and is shown in TxtMoneda26.
            Tot = detVentas.Rows(j - 1)("cantidad")
            Total = Total + Tot

            Dim filasIva As Integer = TablaIva.Rows.Count
            ' A row's Gravada goes into the VAT base only for a TablaIva row whose PORCENTAJEIVA
            ' equals the row's Poriva. With no match it is counted in Gravada but taxed nowhere.
            For i = 1 To filasIva
                If detVentas.Rows(j - 1)("Poriva") = TablaIva.Rows(i - 1)("PORCENTAJEIVA") Then
                    Tot = TablaIva.Rows(i - 1)("IMPORTE")
                    TablaIva.Rows(i - 1)("IMPORTE") = Tot + detVentas.Rows(j - 1)("Gravada")
                End If
            Next i
            Tot = 0
        Next j
        TxtMoneda7.Text = ExentaTot

        TxtMoneda8.Text = Gravada
        TxtMoneda26.Text = Total
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)

        Dim Cohef As Decimal
        Dim PorIva As Decimal
        Dim importe As Decimal
        Dim baseiva As Decimal = 0
        Descuento = Math.Round(Descuento, canDecimales)
        TxtMoneda10.Text = Descuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)
        Tot = 0
        Tot = ExentaTot + Gravada + Descuento
        TxtMoneda9.Text = Tot

        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        baseiva = 0
        Dim Z As Integer = TablaIva.Rows.Count

        For i = 1 To Z
            ' Zero-rate rows are skipped, and each rate's VAT is rounded on its own before
            ' summing. For example, with TextBox11 = 1, IMPORTE 121 and COHEFICIENTE 1.21 give
            ' 100, and 100 * 21 / 100 = 21.
            If TablaIva.Rows(i - 1)("PORCENTAJEIVA") > 0 Then
                Cohef = TablaIva.Rows(i - 1)("COHEFICIENTE")
                PorIva = TablaIva.Rows(i - 1)("PORCENTAJEIVA")
                importe = TablaIva.Rows(i - 1)("IMPORTE")
                If importe > 0 Then
                    If TextBox11.Text = 1 Then
                        importe = importe / Cohef
                    End If


                    baseiva = baseiva + Math.Round(importe * PorIva / 100, canDecimales)
                End If
            End If
        Next i
        Iva = baseiva
        ' With TextBox11 = 0 the VAT is shown and added to the grand total. With any other value
        ' it is shown as 0 and left out, though Iva keeps the computed amount for the Tag below.
        If TextBox11.Text = 0 Then
            Iva = Math.Round(Iva, canDecimales)
            TxtMoneda11.Text = Iva
            importeexe = Iva
        Else
            Iva = Math.Round(Iva, canDecimales)
            TxtMoneda11.Text = 0
            importeexe = 0

        End If
        TxtMoneda11.Text = importeexe
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)

        Dim cadena1 As String
        cadena1 = Iva
        ' Thousands dots are removed and the decimal comma becomes a dot. For example, "1.234,56"
        ' becomes "1234.56" for SQL.
        cadena1 = cadena1.Replace(".", "")
        cadena1 = cadena1.Replace(",", ".")
        TxtMoneda11.Tag = cadena1


        ' The net taxed amount is the displayed Gravada minus the VAT plus the discount. Only its
        ' SQL string is kept, in TxtMoneda8.Tag.
        N = CDec(TxtMoneda8.Text) - Iva + Descuento

        Dim cadena As String
        cadena = N
        cadena = Math.Round(CDec(cadena), canDecimales)
        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")
        TxtMoneda8.Tag = cadena

        Exenta = TxtMoneda7.Text
        Dim cadena2 As String
        cadena2 = Exenta
        cadena2 = Math.Round(CDec(cadena2), canDecimales)
        cadena2 = cadena2.Replace(".", "")
        cadena2 = cadena2.Replace(",", ".")
        TxtMoneda7.Tag = cadena2


        Tot = 0
        ' Grand total = exempt + taxed + the VAT that was shown. For example, 50 + 100 + 21 = 171
        ' when TextBox11 is 0.
        Tot = ExentaTot + Gravada + importeexe
        TxtMoneda12.Text = Tot
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        ' TxtMoneda8 and TxtMoneda7 are formatted only after CDec and the Exenta assignment above
        ' have read their raw Text.
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
    End Sub


    ''' <summary>
    ''' Each call replaces TablaDescuento. If detVentas is empty, the table has columns but no rows.
    ''' </summary>
    Private Sub creaTablaDescuento()
        TablaDescuento = New DataTable("TablaDescuento")
        Dim Lin As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim PorDesc As DataColumn = New DataColumn("PORCENTAJEDESCUENTO", GetType(System.String))

        Dim Importe As DataColumn = New DataColumn("Importe", GetType(System.String))
        TablaDescuento.Columns.Add(Lin)
        TablaDescuento.Columns.Add(PorDesc)

        TablaDescuento.Columns.Add(Importe)
        Dim Existe As Boolean = False
        For x = 1 To detVentas.Rows.Count
            Existe = False
            If TablaDescuento.Rows.Count > 0 Then
                For i = 1 To TablaDescuento.Rows.Count
                    ' Existe only records whether this PorDesc value is already present, so
                    ' duplicate percentages make a single row.
                    If detVentas.Rows(x - 1)("PorDesc") = TablaDescuento.Rows(i - 1)("PORCENTAJEDESCUENTO") Then
                        Existe = True
                    End If
                Next i
            End If
            If Existe = False Then
                Dim drDetalle As DataRow
                Dim Item As Integer = TablaDescuento.Rows.Count + 1
                drDetalle = TablaDescuento.NewRow

                drDetalle("Lin") = Item

                ' The row is added before its other columns are filled. Item - 1 indexes it
                ' because a new row is always appended last. "IMPORTE" finds the "Importe" column
                ' because DataTable column lookup ignores case.
                TablaDescuento.Rows.Add(drDetalle)
                TablaDescuento.Rows(Item - 1)("PORCENTAJEDESCUENTO") = detVentas.Rows(x - 1)("PorDesc")
                TablaDescuento.Rows(Item - 1)("IMPORTE") = 0
            End If
        Next x
    End Sub

End Class
End Namespace

' Computes the sale totals shown on the form. creaTablaDescuento first builds TablaDescuento from
' the detVentas lines. MakeTotales then sums those lines, adds the gravada amounts into the IVA
' and discount tables by matching percentage, and writes the exempt, taxed, quantity, discount,
' IVA and grand totals into the currency text boxes. Both methods share the fields detVentas,
' TablaDescuento, canDecimales and sentFuncion. Option Compare Text makes string comparisons such
' as the percentage matches case-insensitive.
Option Compare Text

Namespace stock
Partial Public Class VentasNetas
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reloads the IVA and discount data for Principal.EmpCodigo and rebuilds TablaDescuento on
    ''' every call, so totals never carry over from an earlier run.
    ''' </summary>
    Private Sub MakeTotales()
        dsIva2 = sentVentas.DsIva(Principal.EmpCodigo)
        TablaIva = dsIva2.Tables("Table")
        dsDescuento = sentVentas.DsDescuento(Principal.EmpCodigo)
        TxtMoneda3.TxtMonedaDecimales = 2
        ' Must run before the loops below, which read and write TablaDescuento rows.
        creaTablaDescuento()
        Dim Gravadas As Decimal
        Dim Exentas As Decimal
        Dim ExentasBruta As Decimal
        Dim IvaTasaO As Decimal
        Dim Iva As Decimal
        Dim xDescuento As Decimal
        Dim GravadasDescuento As Decimal
        Dim ventasTotales As Decimal
        Dim GravadasImporte As Decimal
        Dim ExentasImporte As Decimal
        Dim TotalIva As Decimal
        Dim doubleoxDescuento As String
        Dim ints As Integer
        Dim contTabla As Integer
        Dim dx As Decimal
        Dim cantidad1 As Decimal
        Dim cantidadventa As Integer
        cantidadventa = detVentas.Rows.Count
        ' The counter is 1-based, so each row is reached as Rows(v - 1); with no detail lines all
        ' sums stay zero.
        For v = 1 To cantidadventa
            dx = detVentas.Rows(v - 1)("Exentabruta")
            Exentas += dx
            dx = detVentas.Rows(v - 1)("Gravada")
            ' Each line's Gravada is rounded to canDecimales before it is added, so the taxed
            ' total is the sum of the rounded lines.
            Gravadas += Math.Round(dx, canDecimales)
            dx = detVentas.Rows(v - 1)("Iva")
            Iva += dx
            dx = detVentas.Rows(v - 1)("Descuento")
            xDescuento += dx
            dx = detVentas.Rows(v - 1)("cantidad")
            cantidad1 += dx
            dx = 0

            contTabla = TablaIva.Rows.Count()
            For ints = 1 To contTabla
                ' Every TablaIva row whose percentage equals the line's Poriva gets the line's
                ' Gravada added to its IMPORTE.
                If detVentas.Rows(v - 1)("Poriva") = TablaIva.Rows(ints - 1)("PORCENTAJEIVA") Then
                    dx = TablaIva.Rows(ints - 1)("IMPORTE")
                    TablaIva.Rows(ints - 1)("IMPORTE") = dx + detVentas.Rows(v - 1)("Gravada")
                End If
            Next
            dx = 0
            contTabla = TablaDescuento.Rows.Count()
            For ints = 1 To contTabla
                If detVentas.Rows(v - 1)("PorDesc") = TablaDescuento.Rows(ints - 1)("PORCENTAJEDESCUENTO") Then
                    dx = TablaDescuento.Rows(ints - 1)("IMPORTE")
                    TablaDescuento.Rows(ints - 1)("IMPORTE") = dx + detVentas.Rows(v - 1)("Gravada") + detVentas.Rows(v - 1)("Exenta")
                End If
            Next
        Next
        ' The subtotal of exempt plus taxed amounts, before IVA and discount.
        dx = Exentas + Gravadas
        TxtMoneda9.Text = dx
        TxtMoneda9.TextoSQL(TxtMoneda9.Text)
        TxtMoneda7.Text = (Exentas)
        TxtMoneda7.TextoSQL(TxtMoneda7.Text)
        TxtMoneda8.Text = Gravadas
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        TxtMoneda26.Text = cantidad1
        TxtMoneda26.TextoSQL(TxtMoneda26.Text)
        ExentasBruta = 0
        contTabla = TablaDescuento.Rows.Count()
        For ints = 1 To contTabla
            ' Rows with a zero discount percentage add nothing to the discount.
            If TablaDescuento.Rows(ints - 1)("PORCENTAJEDESCUENTO") > 0 Then
                IvaTasaO = TablaDescuento.Rows(ints - 1)("PORCENTAJEDESCUENTO")
                GravadasImporte = TablaDescuento.Rows(ints - 1)("Precio") * TablaDescuento.Rows(ints - 1)("Cantidad")
                GravadasImporte = sentFuncion.Ajuste(GravadasImporte, canDecimales)

                ' With TxtMoneda6 empty or zero, the net amount is the Exenta column, else the
                ' Grav column. Example: Precio 100, Cantidad 2 and Exenta 180 give a discount of
                ' 200 - 180 = 20.
                If TxtMoneda6.Text = "" OrElse TxtMoneda6.Text = 0 Then
                    ExentasImporte = TablaDescuento.Rows(ints - 1)("Exenta")
                Else
                    ExentasImporte = TablaDescuento.Rows(ints - 1)("Grav")
                End If
                ' Only a positive gross amount adds to the discount total.
                If GravadasImporte > 0 Then
                    ExentasBruta = ExentasBruta + (GravadasImporte - ExentasImporte)
                End If

            End If
        Next
        ' The discount shown comes from TablaDescuento, and it replaces the Descuento sum built in
        ' the line loop.
        xDescuento = ExentasBruta
        xDescuento = Math.Round(xDescuento, canDecimales)
        TxtMoneda10.Text = xDescuento
        TxtMoneda10.TextoSQL(TxtMoneda10.Text)

        ' When TextBox11 is 0, IVA is added on top in the grand total through TotalIva. Otherwise
        ' TotalIva stays 0 and IVA is treated as already inside Gravadas.
        If TextBox11.Text = 0 Then
            Iva = sentFuncion.Ajuste(Iva, canDecimales)
            TxtMoneda11.Text = Iva
            TotalIva = Iva
        Else

            TxtMoneda11.Text = sentFuncion.Ajuste(Iva, canDecimales)
            TotalIva = 0
            Iva = sentFuncion.Ajuste(Iva, canDecimales)
        End If

        doubleoxDescuento = Iva
        ' Turns comma-decimal text into dot-decimal text for the Tag, for example "1234,56"
        ' becomes "1234.56".
        doubleoxDescuento = doubleoxDescuento.Replace(".", "")
        doubleoxDescuento = doubleoxDescuento.Replace(",", ".")


        TxtMoneda11.Text = Iva
        TxtMoneda11.Tag = doubleoxDescuento
        TxtMoneda11.TextoSQL(TxtMoneda11.Text)


        ' With IVA included, the taxed base has the IVA taken out, for example 121 - 21 = 100.
        If TextBox11.Text = 1 Then
            GravadasDescuento = (Gravadas - Iva)

        Else
            GravadasDescuento = Gravadas
        End If

        GravadasDescuento = sentFuncion.Ajuste(GravadasDescuento, canDecimales)
        Dim doublegrav As String
        doublegrav = GravadasDescuento
        doublegrav = doublegrav.Replace(".", "")
        doublegrav = doublegrav.Replace(",", ".")

        TxtMoneda8.Tag = doublegrav

        ' Example: Exentas 50, Gravadas 100, TotalIva 21 and discount 20 give 151. When TextBox11
        ' is 1, TotalIva is 0 and the total is 130.
        ventasTotales = Exentas + Gravadas + TotalIva - xDescuento
        TxtMoneda12.Text = ventasTotales
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub

    ''' <summary>
    ''' Builds one TablaDescuento row for each detVentas line, holding its discount percentage,
    ''' gross price, quantity and net amounts, for MakeTotales to read.
    ''' </summary>
    Private Sub creaTablaDescuento()


        TablaDescuento = New DataTable("TablaDescuento")
        Dim estado0 As Boolean
        estado0 = False
        Dim Imp As DataColumn
        Imp = New DataColumn("Lin") With {
            .DataType = GetType(Long)
        }
        Dim Imp1 As DataColumn
        Imp1 = New DataColumn("PORCENTAJEDESCUENTO") With {
            .DataType = GetType(String)
        }

        Dim Imp2 As DataColumn
        Imp2 = New DataColumn("Importe") With {
            .DataType = GetType(String)
        }
        Dim Imp3 As DataColumn
        Imp3 = New DataColumn("Grav") With {
            .DataType = GetType(String)
        }

        Dim Imp5 As DataColumn
        Imp5 = New DataColumn("Precio") With {
            .DataType = GetType(String)
        }
        Dim Imp6 As DataColumn
        Imp6 = New DataColumn("Cantidad") With {
            .DataType = GetType(String)
        }
        Dim Imp7 As DataColumn
        Imp7 = New DataColumn("Exenta") With {
            .DataType = GetType(String)
        }
        TablaDescuento.Columns.Add(Imp)
        TablaDescuento.Columns.Add(Imp1)
        TablaDescuento.Columns.Add(Imp2)
        TablaDescuento.Columns.Add(Imp3)
        TablaDescuento.Columns.Add(Imp5)
        TablaDescuento.Columns.Add(Imp6)
        TablaDescuento.Columns.Add(Imp7)
        Dim cantidadventa, y, z As Integer

        cantidadventa = detVentas.Rows.Count
        For y = 1 To cantidadventa
            If TablaDescuento.Rows.Count > 0 Then
                Dim cantidadTablaDescuento As Integer
                cantidadTablaDescuento = TablaDescuento.Rows.Count
                For z = 1 To cantidadTablaDescuento
                    If detVentas.Rows(y - 1)("PorDesc") = TablaDescuento.Rows(z - 1)("PORCENTAJEDESCUENTO") Then
                        estado0 = False
                    End If
                Next
            End If
            ' estado0 starts False and is only ever set to False, so a row is appended for each
            ' detail line.
            If Not estado0 Then
                Dim Renglon7 As DataRow
                Dim vmax As Integer

                ' Lin numbers the rows from 1, and vmax - 1 is the index of the row just added.
                vmax = TablaDescuento.Rows.Count + 1
                Renglon7 = TablaDescuento.NewRow()
                Renglon7("Lin") = vmax
                TablaDescuento.Rows.Add(Renglon7)

                TablaDescuento.Rows(vmax - 1)("PORCENTAJEDESCUENTO") = detVentas.Rows(y - 1)("PorDesc")
                TablaDescuento.Rows(vmax - 1)("IMPORTE") = 0
                TablaDescuento.Rows(vmax - 1)("Grav") = detVentas.Rows(y - 1)("GravadaBruta")
                TablaDescuento.Rows(vmax - 1)("Precio") = detVentas.Rows(y - 1)("precioventabruto")
                TablaDescuento.Rows(vmax - 1)("Cantidad") = detVentas.Rows(y - 1)("Cantidad")
                ' Exenta holds the line's net price with IVA times its quantity, rounded to
                ' canDecimales.
                TablaDescuento.Rows(vmax - 1)("Exenta") = sentFuncion.Ajuste((detVentas.Rows(y - 1)("precioventanetoiva") * detVentas.Rows(y - 1)("Cantidad")), canDecimales)

            End If
        Next
    End Sub

End Class
End Namespace

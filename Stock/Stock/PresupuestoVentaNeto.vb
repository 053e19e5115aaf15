' Turns the form's entry fields into one row of the detPresupuestoVentas table. It reads quantity,
' price and percentage boxes, picks the tax percentage and divisor from Principal settings and the
' client's exempt flag, then computes the discount, exempt or taxed amounts and IVA. Form-level
' state decides the target row: EstadoDetalle = 2 overwrites row Linea - 1 and resets both values,
' while any other value appends a row. MakeTotales runs only after the row is written. Option
' Compare Text makes string comparisons case-insensitive.
Option Compare Text

Imports System.Data.SqlClient
Imports Funcion

Namespace stock
Partial Public Class PresupuestoVentaNeto
    Inherits System.Windows.Forms.Form

    Private Sub MakeDataSetbk()
        Dim precioventanetoiva, exenta, gravada, gravadabruta, iva As Decimal

        Dim codmoneda As Long

        codmoneda = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)

        Dim a, b, g As Decimal

        a = CDec(TxtMoneda3.Text)
        ' A whole quantity shows with 0 decimals and a fractional one with 2, so 3 shows as "3"
        ' and 2.5 as "2.50".
        If a - Math.Round(a) = 0 Then
            TxtMoneda3.TxtMonedaDecimales = 0
        Else
            TxtMoneda3.TxtMonedaDecimales = 2
        End If
        b = CDec(TxtMoneda4.Text)
        ' The gross price is captured here because TxtMoneda4 is overwritten later with the net
        ' price, and the row stores both values.
        preciobrutosiva = CDec(TxtMoneda4.Text)
        ' TxtMoneda6 is read here as a tax flag, where 0 means exempt, before it is overwritten
        ' with the taxed amount further down.
        g = CDec(TxtMoneda6.Text)

        'Ultimo costo
        ultimocosto = CDec(TxtMoneda18.Text)
        Dim costo As Decimal

        costo = sentFuncion.TraeImporte("COSTOPP", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)

        desct = 0
        Dim ivav, ivae, porex, prexe, desexe, deslpiva As Decimal

        ivav = CDec(TxtMoneda19.Text)

        ivae = CDec(TxtMoneda20.Text)

        porex = CDec(TxtMoneda17.Text)
        prexe = CDec(TxtMoneda21.Text)
        desexe = CDec(TxtMoneda22.Text)
        deslpiva = CDec(TxtMoneda23.Text)

        Dim porciva, divisoriva As Decimal
        Dim cliexe As Boolean
        Dim neto As Decimal
        ' When CALCIVA is 1, an exempt client zeroes both tax values. Otherwise TxtMoneda6 = 0
        ' takes the ivae/ivav pair and a nonzero value takes deslpiva/desexe. Any other CALCIVA
        ' value always uses ivae/ivav.
        If Principal.CALCIVA = 1 Then 'calculo de iva por producto
            cliexe = sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", TextBox2.Tag, Principal.EmpCodigo, True) = 1
            If cliexe = True Then ' EXENTO
                divisoriva = 0
                porciva = 0
            Else
                If TxtMoneda6.Text = 0 Then
                    divisoriva = ivae
                    porciva = ivav
                Else
                    divisoriva = deslpiva
                    porciva = desexe

                End If
            End If
        Else
            divisoriva = ivae
            porciva = ivav
        End If


        ' CALCDESC decides which box supplies the discount percentage stored as PorDesc.
        If Principal.CALCDESC = 1 Then

            neto = porex
        Else
            neto = prexe
        End If


        Dim montodesclp As Decimal
        Dim precioventa As Decimal
        Dim precioventatasa As Decimal
        ' Per-unit discount: b = 1000 and neto = 10 give 100 before Ajuste with canDecimales. With
        ' quantity a = 3, precioventatasa becomes 300.
        montodesclp = sentFuncion.Ajuste(b * neto / 100, canDecimales)


        precioventatasa = montodesclp * a
        ' The net unit price (1000 - 100 = 900 in the example) replaces the gross price shown in
        ' TxtMoneda4.
        precionetociva = b - montodesclp
        precionetociva = sentFuncion.Ajuste(precionetociva, 2)
        TxtMoneda4.Text = precionetociva
        ' With the zero flag the full a * b goes to exenta and all tax fields stay 0. Otherwise
        ' gravadabruta uses the discounted price, so a = 3 and 900 give 2700.
        If TxtMoneda6.Text = 0 Then
            exenta = a * b
            gravada = 0
            gravadabruta = 0
            iva = 0
            If precioventanetoiva = 0 Then precioventanetoiva = b - montodesclp
        Else
            exenta = 0
            gravada = a * b
            gravadabruta = sentFuncion.Ajuste((a * (b - montodesclp)), canDecimales)
            If precioventanetoiva = 0 Then precioventanetoiva = b - montodesclp
            ' With TextBox11 at 1, a nonzero divisor reduces the net price, e.g. 900 / 1.1. A zero
            ' divisor only passes the price through Ajuste.
            If TextBox11.Text = 1 Then
                If divisoriva <> 0 Then
                    precioventanetoiva = precioventanetoiva / divisoriva

                Else
                    precioventanetoiva = sentFuncion.Ajuste(precioventanetoiva, canDecimales)

                End If
            End If
            ' IVA is quantity times the (possibly divided) net price times porciva percent, passed
            ' through Ajuste.
            iva = sentFuncion.Ajuste(((a * precioventanetoiva) * porciva) / 100, canDecimales)
        End If

        ' The table is added only once, because adding a table the DataSet already holds raises an
        ' error on later calls.
        If myDataSet.Tables.Contains("detPresupuestoVentas") = False Then
            myDataSet.Tables.Add(detPresupuestoVentas)
        End If

        TxtMoneda18.Text = ultimocosto

        TxtMoneda3.TextoSQL(a)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravadabruta)

        ' The edit path relies on Linea being the 1-based line number of an existing row.
        If EstadoDetalle = 2 Then
            detPresupuestoVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventabruto") = preciobrutosiva
            detPresupuestoVentas.Rows(Linea - 1)("precioventanetoiva") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventaneto") = precioventanetoiva
            detPresupuestoVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(Linea - 1)("Gravada") = gravada
            detPresupuestoVentas.Rows(Linea - 1)("GravadaBruta") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(Linea - 1)("Iva") = iva
            detPresupuestoVentas.Rows(Linea - 1)("PorIva") = porciva
            detPresupuestoVentas.Rows(Linea - 1)("PorDesc") = neto
            detPresupuestoVentas.Rows(Linea - 1)("Descuento") = precioventatasa
            detPresupuestoVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(Linea - 1)("Costopromedio") = costo
            detPresupuestoVentas.Rows(Linea - 1)("Eliminado") = 0
            detPresupuestoVentas.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detPresupuestoVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detPresupuestoVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            ' Resetting both values makes the next call append instead of editing again.
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim NuevoReg As DataRow
            ' Lin is the 1-based position. After Add the new row sits at index Cont - 1, which the
            ' assignments below use.
            Dim Cont As Integer = detPresupuestoVentas.Rows.Count + 1
            NuevoReg = detPresupuestoVentas.NewRow()
            NuevoReg.Item("Lin") = Cont
            detPresupuestoVentas.Rows.Add(NuevoReg)

            detPresupuestoVentas.Rows(Cont - 1)("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(Cont - 1)("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(Cont - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(Cont - 1)("precioventabruto") = preciobrutosiva
            detPresupuestoVentas.Rows(Cont - 1)("precioventanetoiva") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(Cont - 1)("precioventaneto") = precioventanetoiva
            detPresupuestoVentas.Rows(Cont - 1)("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(Cont - 1)("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(Cont - 1)("Gravada") = gravada
            detPresupuestoVentas.Rows(Cont - 1)("GravadaBruta") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(Cont - 1)("Iva") = iva
            detPresupuestoVentas.Rows(Cont - 1)("PorIva") = porciva
            detPresupuestoVentas.Rows(Cont - 1)("PorDesc") = neto
            detPresupuestoVentas.Rows(Cont - 1)("Descuento") = precioventatasa
            detPresupuestoVentas.Rows(Cont - 1)("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(Cont - 1)("Costopromedio") = costo
            detPresupuestoVentas.Rows(Cont - 1)("Eliminado") = 0

            ' These three values come from PRODUCTOS by barcode, while the average cost above was
            ' read by the product code in TextBox9.Tag.
            detPresupuestoVentas.Rows(Cont - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detPresupuestoVentas.Rows(Cont - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
            detPresupuestoVentas.Rows(Cont - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo, True)
        End If
        ' Called last so that it sees the row just written.
        MakeTotales()
    End Sub

End Class
End Namespace

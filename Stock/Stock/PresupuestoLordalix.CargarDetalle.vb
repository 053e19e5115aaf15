Imports MetroFramework

Namespace Stock
Partial Public Class PresupuestoLordalix
    Inherits MetroFramework.Forms.MetroForm

    Private Sub txtmoneda4_Validated( sender As Object,  e As EventArgs) Handles TxtMoneda4.Validated
        If TxtMoneda3.Text = "" Then Exit Sub
        If TxtMoneda4.Text = "" Then Exit Sub

        If cmdGrabar.Enabled = True Then

        Dim cantidad As Decimal
        Dim precioventabruto As Decimal

            cantidad = CType(TxtMoneda3.Text, Decimal)
            precioventabruto = CType(TxtMoneda4.Text, Decimal)

            If PrecioSinIva < CType(TxtMoneda18.Text.Trim, Decimal) Then
                Mensaje("Atención, el precio ingresado es menor al último costo.")
            End If

            If CType(TxtMoneda4.Text, Decimal) < 0 Then
                If Not productoDescuento Then
                    Mensaje("Este producto no está configurado como descuento", WinPopup1)
                    limpiarDetalle()
                    TextBox9.Focus()
                    Exit Sub
                Else
                    If (MsgBox("Para ingresar un Descuento necesita autorización del Administrador", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Venta")) = MsgBoxResult.Ok Then
                        Dim F As New AccesoAdministrador
                        F.ShowDialog()
                        If F.NivelDevuelto = 1 Then
                            Mensaje("Descuento concedido", WinPopup1)
                        Else
                            Mensaje("Descuento cancelado", WinPopup1)

                            limpiarDetalle()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        Mensaje("Descuento cancelado", WinPopup1)

                        limpiarDetalle()
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            Else
                If MODIFICAPRECIO = 2 Then

                    If precioventabruto < precioventalista Then
                        Mensaje("El precio ingresado no puede ser menor al precio de lista", WinPopup1)

                        TxtMoneda4.TextoSQL(precioventalista)
                        precioventabruto = precioventalista
                        TxtMoneda4.Focus()
                    End If
                End If
            End If

        If ClienteExento <> 1 Then

            If (CType(TxtMoneda19.Text, Double)) = 0 Then
                TxtMoneda5.TextoSQL(Math.Round(cantidad * precioventabruto, canDecimales))
                TxtMoneda6.Text = 0
            Else
                TxtMoneda5.Text = 0
                TxtMoneda6.TextoSQL(Math.Round(cantidad * precioventabruto, canDecimales))
            End If

        Else
            TxtMoneda5.TextoSQL(Math.Round(cantidad * precioventabruto, canDecimales))
            TxtMoneda6.Text = 0
        End If

        End If
    End Sub

    Private Sub txtmoneda10_Validated( sender As Object,  e As EventArgs) Handles TxtMoneda10.Validated

        MakeTotales()
    End Sub

    Private Sub TextBox4_Validated( sender As Object,  e As EventArgs) Handles TextBox4.Validated

        If cmdGrabar.Enabled = True Then
            If TextBox4.Text <> "" Then
                If funcion.Validar_Tabla("CODVENTA", "Presupuesto", "NUMVENTA", TextBox4.Text, EmpCodigo & " AND CODCOMPROBANTE = " & TextBox3.Tag & " ") > 0 Then
                    Mensaje("Número de Comprobante ya Existe.!!!", WinPopup1)
                    TextBox4.Text = ""
                    TextBox4.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub TxtMoneda17_Validated( sender As Object,  e As EventArgs) Handles TxtMoneda17.Validated

        Dim descuentodecimal As Decimal
        Dim descuento As Decimal
        Dim precioventabruto As Decimal
        Dim cantidad As Decimal
        Dim ivadecimal As Decimal
        Dim precioventaneto As Decimal

        If TxtMoneda17.Text = "" Then TxtMoneda17.TextoSQL(0)
        If cmdGrabar.Enabled = True Then
            If CType(TxtMoneda17.Text, Decimal) > CType(PORCIENTODESCUENTO, Decimal) Then MsgBox("El Porcentaje de Descuento no puede ser mayor a " & PORCIENTODESCUENTO.ToString & vbCrLf & "Consulte con el Administrador", MsgBoxStyle.Information, "Venta") : TxtMoneda17.TextoSQL(Principal.PORCIENTODESCUENTO) : TxtMoneda17.Focus() : Exit Sub
            If CALCDESC <> 1 Then Exit Sub
            If IsNumeric(TxtMoneda17.Text) = False Then Exit Sub
            If detPresupuesto.Rows.Count = 0 Then Exit Sub

            For i As Integer = 0 To detPresupuesto.Rows.Count - 1
                cantidad = CType(detPresupuesto.Rows(i)("cantidad"), Decimal)
                precioventabruto = CType(detPresupuesto.Rows(i)("precioventabruto"), Decimal)
                descuentodecimal = (precioventabruto * CType(TxtMoneda17.Text, Decimal)) / 100
                descuentodecimal = Math.Round(descuentodecimal, canDecimales)
                descuento = (cantidad * precioventabruto * CType(TxtMoneda17.Text, Decimal)) / 100
                descuento = Math.Round(descuento, canDecimales)

                detPresupuesto.Rows(i)("PorDesc") = TxtMoneda17.Text
                detPresupuesto.Rows(i)("Descuento") = descuento
                detPresupuesto.Rows(i)("precioventaneto") = precioventabruto - descuentodecimal

                precioventaneto = CType(detPresupuesto.Rows(i)("PrecioVentaBruto"), Decimal) - Math.Round(((CType(detPresupuesto.Rows(i)("PrecioVentaBruto"), Decimal) * CType(TxtMoneda17.Text, Decimal)) / 100), canDecimales)

                If CType(detPresupuesto.Rows(i)("PorIva"), Decimal) > 0 Then
                    precioventaneto = Math.Round((precioventaneto / (1 + (CType(detPresupuesto.Rows(i)("PorIva"), Decimal) / 100))), canDecimales)
                    ivadecimal = (cantidad * precioventaneto * CType(detPresupuesto.Rows(i)("poriva"), Decimal)) / 100
                    detPresupuesto.Rows(i)("iva") = ivadecimal
                End If
                detPresupuesto.Rows(i)("PrecioVentaNeto") = precioventaneto
            Next
            MakeTotales()
        End If
    End Sub

    Public Sub CargarDetalle()
        limpiarDetalle()
        Dim dt As DataTable
        dt = sentPresupuesto.DsRecorrerDetalle(Val(TextBox1.Text))

        detPresupuesto.Rows.Clear()
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                TextBox9.Tag = dt.Rows(i)("CODPRODUCTO")
                TextBox9.Text = dt.Rows(i)("CODIGOBARRA")
                TextBox10.Text = dt.Rows(i)("DESPRODUCTO")
                TextBox10.Tag = dt.Rows(i)("CODMONEDA")
                ClienteExento = CType(dt.Rows(i)("CLIENTEEXENTO"), Integer)

                DecimalProducto()

                CotizacionMonedaProducto()

                TxtMoneda19.TextoSQL(CType(dt.Rows(i)("IVA"), Decimal))
                TxtMoneda20.TextoSQL(CType(dt.Rows(i)("COHEFICIENTE"), Decimal))
                Dim cant As Decimal = dt.Rows(i)("CANTIDAD")
                TxtMoneda3.TextoSQL(cant)

                Dim pv As Decimal = CType(dt.Rows(i)("PRECIOVENTABRUTO"), Decimal)
                TxtMoneda4.TextoSQL(pv)

                TxtMoneda18.TextoSQL(CType(dt.Rows(i)("COSTOULTIMO"), Decimal))
                TxtMoneda21.TextoSQL(CType(dt.Rows(i)("DESCUENTO"), Decimal))
                precioventalista = CType(dt.Rows(i)("PRECIOVENTALISTA"), Decimal)
                TxtMoneda31.TextoSQL(CType(dt.Rows(i)("COSTOPROMEDIO"), Decimal))
                txtDescuento.TextoSQL(CType(dt.Rows(i)("DESCUENTO"), Decimal))

                If ClienteExento <> 1 Then

                    If (dt.Rows(i)("IVA") = 0) Then
                        TxtMoneda5.TextoSQL(Math.Round(pv * cant, canDecimales))
                        TxtMoneda6.Text = 0
                    Else
                        TxtMoneda5.Text = 0
                        TxtMoneda6.TextoSQL(Math.Round(pv * cant, canDecimales))
                    End If
                Else
                    TxtMoneda5.TextoSQL(Math.Round(pv * cant, canDecimales))
                    TxtMoneda6.Text = 0
                End If

                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            dt.Rows.Clear()
            MakeDataStyle()
            Try
                If detPresupuesto.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detPresupuesto

                    Dim numrows As Integer
                    numrows = detPresupuesto.Rows.Count - 1

                    Dim OCelda As New DataGridCell(numrows, 0)
                    dgDetalle.CurrentCell = OCelda
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            Catch ex As Exception
                MsgBox("Error" & vbCrLf & ex.Message)
            End Try
        End Try
        cmdNuevo.Focus()
    End Sub

    Private Sub MakeTable()
        detPresupuesto = New DataTable("detPresupuesto")

        Dim Lin As New DataColumn("Lin", GetType(Long))
        Dim CodProducto As New DataColumn("CodProducto", GetType(String))
        Dim CodigoBarra As New DataColumn("CodigoBarra", GetType(String))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim CodMonedaProducto As New DataColumn("CodMonedaProducto", GetType(String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(String))
        Dim PrecioventalistaCol As New DataColumn("Precioventalista", GetType(String))
        Dim Costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim PorIva As New DataColumn("PorIva", GetType(String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(String))
        Dim Porcencomi As New DataColumn("Porcencomi", GetType(String))
        Dim Descuento As New DataColumn("Descuento", GetType(String))
        Dim Exenta As New DataColumn("Exenta", GetType(String))
        Dim Gravada As New DataColumn("Gravada", GetType(String))
        Dim Iva As New DataColumn("Iva", GetType(String))


        detPresupuesto.Columns.Add(Lin)
        detPresupuesto.Columns.Add(CodProducto)
        detPresupuesto.Columns.Add(CodigoBarra)
        detPresupuesto.Columns.Add(Descripcion)
        detPresupuesto.Columns.Add(CodMonedaProducto)
        detPresupuesto.Columns.Add(Cantidad)
        detPresupuesto.Columns.Add(Precioventabruto)
        detPresupuesto.Columns.Add(Precioventaneto)
        detPresupuesto.Columns.Add(PrecioventalistaCol)
        detPresupuesto.Columns.Add(Costopromedio)
        detPresupuesto.Columns.Add(UltimoCosto)
        detPresupuesto.Columns.Add(PorIva)
        detPresupuesto.Columns.Add(PorDesc)
        detPresupuesto.Columns.Add(Porcencomi)
        detPresupuesto.Columns.Add(Descuento)
        detPresupuesto.Columns.Add(Exenta)
        detPresupuesto.Columns.Add(Gravada)
        detPresupuesto.Columns.Add(Iva)

     End Sub

    Private Sub MakeDataSet()

        Dim cantidad As Decimal = CType(TxtMoneda3.Text, Decimal)
        Dim precioventabruto As Decimal = CType(TxtMoneda4.Text, Decimal)
        Dim costoultimo As Decimal

        Dim ivadecimal As Decimal = CType(TxtMoneda19.Text, Decimal)
        Dim coheficiente As Decimal = CType(TxtMoneda20.Text, Decimal)
        Dim descuentoproducto_tabla As Decimal = CType(TxtMoneda22.Text, Decimal)
        Dim porcencomiproducto As Decimal = CType(TxtMoneda23.Text, Decimal)
        Dim descuentoporcen As Decimal

        Dim porciva As Decimal
        Dim porcdescue As Decimal

        Dim descuentoproducto As Decimal
        Dim desuniprecio As Decimal
        Dim descuentodecimal As Decimal
        Dim descuento As Decimal

        Dim exenta As Decimal
        Dim gravada As Decimal
        Dim iva As Decimal

        descuentoporcen = CType(TxtMoneda17.Text, Decimal)
        descuentoproducto = CType(TxtMoneda21.Text, Decimal)

        If ClienteExento <> 1 Then

            If CALCIVA = 1 Then
                If TxtMoneda6.Text = "0" Then
                    porciva = coheficiente
                    porcdescue = ivadecimal
                Else
                    porciva = porcencomiproducto
                    porcdescue = descuentoproducto_tabla
                End If
            Else
                    porciva = coheficiente
                    porcdescue = ivadecimal
                End If
        Else
            porciva = 0
            porcdescue = 0
        End If



        If IsNumeric(txtDescuento.Text.Trim) Then
            descuentodecimal = CDec(txtDescuento.Text.Trim)
        Else
            descuentodecimal = 0
        End If

        descuentoproducto = (precioventabruto * descuentodecimal) / 100
        descuento = Math.Round((((cantidad * precioventabruto) * descuentodecimal) / 100), canDecimales)



        desuniprecio = precioventabruto - descuentoproducto
        If TxtMoneda6.Text = "0" Then
            exenta = Math.Round(cantidad * precioventabruto, canDecimales)
            gravada = 0
            iva = 0
        Else
            exenta = 0
            gravada = Math.Round(cantidad * precioventabruto, canDecimales)
            If ClienteExento <> 1 Then
                desuniprecio = desuniprecio / porciva
            End If
            iva = ((cantidad * desuniprecio) * porcdescue) / 100
        End If
        desuniprecio = Math.Round(desuniprecio, canDecimales)

        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda31.Text = "" Then TxtMoneda31.Text = "0"

        costoultimo = CType(TxtMoneda18.Text, Decimal)
        Dim costopromedio As Decimal = CType(TxtMoneda31.Text, Decimal)

        If TextBox10.Tag <> TextBox6.Tag Then
            Dim cotizacionproducto As Decimal = CType(TxtMoneda15.Text, Decimal)
            Dim cotizacion As Decimal = CType(TxtMoneda1.Text, Decimal)
            TxtMoneda18.TextoSQL(Math.Round(((costoultimo * cotizacionproducto) / cotizacion), canDecimales))
            TxtMoneda31.TextoSQL(Math.Round(((costopromedio * cotizacionproducto) / cotizacion), canDecimales))
        End If

        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)
        If EstadoDetalle = 2 Then
            detPresupuesto.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detPresupuesto.Rows(Linea - 1)("CodigoBarra") = TextBox9.Text
            detPresupuesto.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detPresupuesto.Rows(Linea - 1)("CodMonedaProducto") = TextBox10.Tag
            detPresupuesto.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuesto.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detPresupuesto.Rows(Linea - 1)("precioventaneto") = desuniprecio
            detPresupuesto.Rows(Linea - 1)("precioventalista") = precioventalista
            detPresupuesto.Rows(Linea - 1)("Costopromedio") = TxtMoneda31.Text
            detPresupuesto.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text

            detPresupuesto.Rows(Linea - 1)("PorIva") = porcdescue
            detPresupuesto.Rows(Linea - 1)("PorDesc") = descuentodecimal
            detPresupuesto.Rows(Linea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detPresupuesto.Rows(Linea - 1)("Descuento") = descuento

            detPresupuesto.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detPresupuesto.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detPresupuesto.Rows(Linea - 1)("Iva") = iva

            Linea = 0
            EstadoDetalle = 0
        Else
            Dim Row As DataRow
            Dim Cont As Integer = detPresupuesto.Rows.Count + 1
            Row = detPresupuesto.NewRow
            Row("Lin") = Cont
            detPresupuesto.Rows.Add(Row)

            detPresupuesto.Rows(Cont - 1)("CodProducto") = TextBox9.Tag
            detPresupuesto.Rows(Cont - 1)("CodigoBarra") = TextBox9.Text
            detPresupuesto.Rows(Cont - 1)("Descripcion") = TextBox10.Text
            detPresupuesto.Rows(Cont - 1)("CodMonedaProducto") = TextBox10.Tag
            detPresupuesto.Rows(Cont - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuesto.Rows(Cont - 1)("precioventabruto") = TxtMoneda4.Text
            detPresupuesto.Rows(Cont - 1)("precioventaneto") = desuniprecio
            detPresupuesto.Rows(Cont - 1)("precioventalista") = precioventalista
            detPresupuesto.Rows(Cont - 1)("Costopromedio") = TxtMoneda31.Text
            detPresupuesto.Rows(Cont - 1)("UltimoCosto") = TxtMoneda18.Text

            detPresupuesto.Rows(Cont - 1)("PorIva") = porcdescue
            detPresupuesto.Rows(Cont - 1)("PorDesc") = descuentodecimal
            detPresupuesto.Rows(Cont - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detPresupuesto.Rows(Cont - 1)("Descuento") = descuento

            detPresupuesto.Rows(Cont - 1)("Exenta") = TxtMoneda5.Text
            detPresupuesto.Rows(Cont - 1)("Gravada") = TxtMoneda6.Text
            detPresupuesto.Rows(Cont - 1)("Iva") = iva
       End If

        MakeTotales()
    End Sub

End Class
End Namespace

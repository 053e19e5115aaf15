Namespace Stock
Partial Public Class VentasMinoristas
    Inherits System.Windows.Forms.Form

#Region "DETALLE DE LA FACTURA"

    Private Sub MakeTable()

        'Se crea un DataTable para guardar los datos del detalle
        detVentas = New DataTable("detVentas")
        Dim Linea As New DataColumn("Lin", GetType(System.Int64))
        Dim CodProducto As New DataColumn("CodProducto", GetType(System.String))
        Dim CodigoBarra As New DataColumn("CodigoBarra", GetType(System.String))
        Dim Descripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim MonedaProducto As New DataColumn("CodMonedaProducto", GetType(System.String))
        Dim CantidadBruta As New DataColumn("CantidadBruta", GetType(System.String))
        Dim Cantidadmini As New DataColumn("CantidadMinima", GetType(System.String))
        Dim CantidadEnvase As New DataColumn("CantidadEnvase", GetType(System.String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(System.String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(System.String))
        Dim PrecioLista As New DataColumn("Precioventalista", GetType(System.String))

        Dim Costopromedio As New DataColumn("Costopromedio", GetType(System.String))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(System.String))
        Dim PorIva As New DataColumn("PorIva", GetType(System.String))
        Dim PorDesc As New DataColumn("PorDesc", GetType(System.String))
        Dim Porcencomi As New DataColumn("Porcencomi", GetType(System.String))
        Dim Descuento As New DataColumn("Descuento", GetType(System.String))
        Dim SEDECO As New DataColumn("SEDECO", GetType(System.String))
        Dim Exenta As New DataColumn("Exenta", GetType(System.String))
        Dim Gravada As New DataColumn("Gravada", GetType(System.String))
        Dim Iva As New DataColumn("Iva", GetType(System.String))

        detVentas.Columns.Add(Linea)
        detVentas.Columns.Add(CodProducto)
        detVentas.Columns.Add(CodigoBarra)
        detVentas.Columns.Add(Descripcion)
        detVentas.Columns.Add(MonedaProducto)
        detVentas.Columns.Add(CantidadBruta)
        detVentas.Columns.Add(Cantidadmini)
        detVentas.Columns.Add(CantidadEnvase)
        detVentas.Columns.Add(Cantidad)
        detVentas.Columns.Add(Precioventabruto)
        detVentas.Columns.Add(Precioventaneto)
        detVentas.Columns.Add(PrecioLista)
        detVentas.Columns.Add(Costopromedio)
        detVentas.Columns.Add(UltimoCosto)
        detVentas.Columns.Add(PorIva)
        detVentas.Columns.Add(PorDesc)
        detVentas.Columns.Add(Porcencomi)
        detVentas.Columns.Add(Descuento)
        detVentas.Columns.Add(SEDECO)
        detVentas.Columns.Add(Exenta)
        detVentas.Columns.Add(Gravada)
        detVentas.Columns.Add(Iva)
    End Sub

    Private Sub MakeDataSet_(Optional ByVal sedeco As Decimal = 0)
        Dim fila As DataRow
        Dim Lin As Integer

        Dim cantidadminimixvendedor As Decimal
        Dim Cantidad As Decimal
        Dim Precio As Decimal
        Dim precioventasimple As Decimal
        Dim impuestoespecifico As Decimal

        Dim descripcion As Decimal
        Dim detalleenvase As String
        Dim PrecioxGrabada As Decimal
        Dim PrecioxExenta As Decimal
        Dim ProXimpuestoespecifico As Decimal
        Dim ProXdesc As Decimal
        Dim ivacliente As Decimal
        Dim descEnvaseACobrar As Decimal
        Dim precioconeliva As Decimal
        Dim exenta As Decimal
        Dim grabada As Decimal

        cantidadminimixvendedor = TxtMoneda35.Text
        Dim cantidadenvasepeso As Decimal = TxtMoneda35.Tag
        Cantidad = TxtMoneda3.Text
        Precio = TxtMoneda33.Text

        If cantidadminimixvendedor > 0 Then
            Cantidad = cantidadminimixvendedor * cantidadenvasepeso
        End If

        precioventasimple = TxtMoneda4.Text

        impuestoespecifico = TxtMoneda19.Text
        precioconeliva = TxtMoneda22.Text
        exenta = TxtMoneda20.Text
        grabada = TxtMoneda23.Text
        ivacliente = TxtMoneda17.Text
        descEnvaseACobrar = TxtMoneda21.Text

        If ClienteExento <> 1 Then
            If CALCIVA = 1 Then
                If TxtMoneda6.Text = "0" Then
                    ProXimpuestoespecifico = exenta
                    ProXdesc = impuestoespecifico
                Else
                    ProXimpuestoespecifico = grabada
                    ProXdesc = precioconeliva
                End If
            Else
                ProXimpuestoespecifico = exenta
                ProXdesc = impuestoespecifico
            End If
        Else
            ProXimpuestoespecifico = 0
            ProXdesc = 0
        End If

        Dim por_desc As Decimal
        If CALCDESC = 1 Then
            por_desc = ivacliente
        Else
            por_desc = descEnvaseACobrar
        End If

        PrecioxGrabada = (precioventasimple * por_desc) / 100
        descripcion = System.Math.Round(((Cantidad * precioventasimple) * por_desc) / 100, canDecimales)

        Dim preciofinal As Decimal

        If sedeco <> 0 Then
            preciofinal = precioventasimple + (sedeco / CDec(TxtMoneda3.Text))
        Else
            preciofinal = precioventasimple - PrecioxGrabada
        End If


        If TxtMoneda6.Text = "0" Then
            PrecioxExenta = System.Math.Round(Cantidad * precioventasimple, canDecimales)
            PrecioxGrabada = 0
            ProXimpuestoespecifico = 0
        Else
            PrecioxExenta = 0
            PrecioxGrabada = System.Math.Round(Cantidad * precioventasimple, canDecimales)

            If ClienteExento <> 1 Then
                preciofinal = preciofinal / ProXimpuestoespecifico
            End If
            ProXimpuestoespecifico = ((Cantidad * preciofinal) * ProXdesc) / 100
        End If

        preciofinal = System.Math.Round(preciofinal, canDecimales)

        If TxtMoneda18.Text = "" Then
            TxtMoneda18.Text = "0"
        End If
        If TxtMoneda31.Text = "" Then
            TxtMoneda31.Text = "0"
        End If

        Dim ultcosto As Decimal = CDec(TxtMoneda18.Text)
        Dim costoprom As Decimal = CDec(TxtMoneda31.Text)

        If TextBox10.Tag <> TextBox6.Tag Then
            Dim monedacountacty As Decimal = TxtMoneda15.Text
            Dim monedaprogrClient As Decimal = TxtMoneda1.Text

            TxtMoneda18.TextoSQL(System.Math.Round(((ultcosto * monedacountacty) / monedaprogrClient), canDecimales))
            TxtMoneda31.TextoSQL((costoprom * monedacountacty) / monedaprogrClient)
        End If

        TxtMoneda5.TextoSQL(PrecioxExenta)
        TxtMoneda6.TextoSQL(PrecioxGrabada)

        Dim detalleenvasesynum As String = ""
        detalleenvase = ""

        If Me.cmdGrabar.Enabled = True And EstadoDetalle = 2 Then
            dtEnvase.DefaultView.RowFilter = "Lin = " & Linea & " and CodProducto = " & TextBox9.Tag
        End If
        If dtEnvase.DefaultView.Count > 0 Then
            Dim pp As Decimal
            For I As Integer = 0 To dtEnvase.DefaultView.Count - 1
                If Not detalleenvase.Equals("") Then detalleenvase = detalleenvase & " - "
                detalleenvase = detalleenvase & dtEnvase.DefaultView.Item(I)("NumEnvase") & " = " & dtEnvase.DefaultView.Item(I)("Cantidad") & " x " & dtEnvase.DefaultView.Item(I)("Peso")
                If dtEnvase.DefaultView.Item(I)("LOTE") <> "" Then
                    detalleenvase = detalleenvase & " (L= " & dtEnvase.DefaultView.Item(I)("LOTE") & ")"
                End If
            Next
            dtEnvase.DefaultView.RowFilter = ""
            If cantidadenvasepeso > 0 Then

                If funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & " AND PESOMAXIMO > 0 AND ACTUALIZARSTOCK = 1 AND PRODUCTOACTIVO = 1 AND ISNULL(CODIGOBALANZA, '') <> '' AND ISNULL(UNIDAD,0) = 1") > 0 Then
                    banlong12 = 1
                Else
                    banlong12 = 0
                End If

                If TextBox9.Text.Length = 12 And funcion.Verificar_ValorEntero("PESABLE", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), EmpCodigo) = 0 Or banlong12 = 1 Then
                    Dim pesomax As Decimal
                    pesomax = funcion.Descripcion_Tabla("''), (PESOMAXIMO", "PRODUCTOS", "CODPRODUCTO", Val(TextBox9.Tag), Principal.EmpCodigo)
                    pp = (CDec(TxtMoneda3.Text) * pesomax) / cantidadenvasepeso
                Else
                    pp = CDec(TxtMoneda3.Text) / cantidadenvasepeso
                End If
            Else
                pp = 0
            End If

            If pp > 0 Then
                detalleenvase = detalleenvase & " - PP = " & System.Math.Round(pp, CInt(CANDECIMALESCANTIDAD))
            End If

        End If

        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Linea - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text & Chr(13) & Chr(10) & detalleenvase
            detVentas.Rows(Linea - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Linea - 1)("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Linea - 1)("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(Linea - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1)("precioventaneto") = preciofinal
            detVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1)("PorIva") = ProXdesc
            detVentas.Rows(Linea - 1)("PorDesc") = por_desc
            detVentas.Rows(Linea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(Linea - 1)("Descuento") = descripcion
            detVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1)("Iva") = ProXimpuestoespecifico

            Linea = 0
            EstadoDetalle = 0
        Else

            'Se agrega las filas al detalle para poder cargar los datos en la grilla
            fila = detVentas.NewRow

            Lin = detVentas.Rows.Count + 1

            fila("Lin") = Lin
            detVentas.Rows.Add(fila)

            detVentas.Rows(Lin - 1)("CodProducto") = TextBox9.Tag
            detVentas.Rows(Lin - 1)("CodigoBarra") = TextBox9.Text
            detVentas.Rows(Lin - 1)("Descripcion") = TextBox10.Text & Chr(13) & Chr(10) & detalleenvase
            detVentas.Rows(Lin - 1)("CodMonedaProducto") = TextBox10.Tag
            detVentas.Rows(Lin - 1)("CantidadBruta") = TxtMoneda33.Text
            detVentas.Rows(Lin - 1)("CantidadMinima") = TxtMoneda35.Text
            detVentas.Rows(Lin - 1)("CantidadEnvase") = TxtMoneda35.Tag
            detVentas.Rows(Lin - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Lin - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Lin - 1)("precioventaneto") = preciofinal
            detVentas.Rows(Lin - 1)("precioventalista") = precioventalista
            detVentas.Rows(Lin - 1)("Costopromedio") = TxtMoneda31.Text
            detVentas.Rows(Lin - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Lin - 1)("PorIva") = ProXdesc
            detVentas.Rows(Lin - 1)("PorDesc") = por_desc
            detVentas.Rows(Lin - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, EmpCodigo)
            detVentas.Rows(Lin - 1)("Descuento") = descripcion
            detVentas.Rows(Lin - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Lin - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Lin - 1)("Iva") = ProXimpuestoespecifico

            If sedeco <> 0 Then
                detVentas.Rows(Lin - 1)("SEDECO") = sedeco
            Else
                detVentas.Rows(Lin - 1)("SEDECO") = 0
            End If

        End If

        MakeTotales()
    End Sub

#End Region

End Class
End Namespace

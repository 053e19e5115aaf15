' Sets up the Débitos form and keeps its in-memory line-item table. On load, _Load resets panels
' and fields, builds detVentas and the other tables, marks this machine active through sentdetpc,
' then calls Nuevo. MakeTable defines the detVentas columns. MakeDataSet reads one line's entry
' fields, works out the exempt or taxed amount, net price and IVA, overwrites or appends a row,
' and finishes with MakeTotales. Linea, EstadoDetalle and ultimaLinea are form state that
' MakeDataSet reads and resets, so an edit needs EstadoDetalle = 2 and a 1-based Linea set
' beforehand.
Namespace Stock
Partial Public Class Debitos2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears and lays out the form first, then builds every table before Nuevo and CantidadesNeg
    ''' run.
    ''' </summary>
    Private Sub _Load()
        HabilitarBotones()
        Texto()
        limpiar()
        limpiarDetalle()
        limpiarP4()
        limpiarP5()
        Panel5.Visible = False
        Panel4.Visible = True
        Panel4.BringToFront()
        lbl()
        MoverLinea(Me, False)
        CargarDatos = True
        IvaPredeterminado()
        Text = "Débitos"
        nombrereport = "infactura"
        cantidadLineas = 19

        MakeTable()
        MakeTableCheque()
        MakeTableFormaCobro()
        MakeTableNotaCredito()
        MakeTableTarjeta()
        MakeTableMaquina()
        ' Marks this machine active for the company, branch, IP, TextBox3.Tag and user. On a False
        ' result the machine in TextBox3, its Tag and Label20 are cleared and focus returns to
        ' TextBox3 so another can be chosen.
        If sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, TextBox3.Tag, Principal.UsuCodigo, 1) = False Then
            Mensaje("Ha ocurrido un error al intentar activar esta máquina")
            TextBox3.Tag = 0
            TextBox3.Text = ""
            Label20.Text = ""
            TextBox3.Focus()
        End If

        ' Only direct children of Panel5 are visited, so TxtMoneda boxes nested in inner
        ' containers keep their font.
        For Each Boton As Control In Panel5.Controls
            If TypeOf Boton Is TxtMoneda.TxtMoneda Then
                Boton.Font = New Font("Microsoft Sans Serif", 10.25F, FontStyle.Bold)
            End If
        Next
        Nuevo()
        CantidadesNeg()
        WinPopup1.BringToFront()

    End Sub
    ''' <summary>
    ''' Column ordinals follow the Add order below, not the declaration order, so anything reading
    ''' columns by position depends on that sequence. Most amount columns are String, so Decimal
    ''' values assigned later are stored as text.
    ''' </summary>
    Private Sub MakeTable()
        detVentas = New DataTable("detVentas")
        Dim lin_detventa As New DataColumn("Lin", GetType(System.Int64))
        Dim cod_detventa As New DataColumn("Codigo", GetType(System.String))
        Dim CodProducto_detventa As New DataColumn("CodProducto", GetType(System.Int64))
        Dim desc_detventa As New DataColumn("Descripcion", GetType(System.String))
        Dim cant_detventa As New DataColumn("Cantidad", GetType(System.String))
        Dim DescuentoL_detventa As New DataColumn("DescuentoLinea", GetType(System.String))
        Dim Exenta_detVenta As New DataColumn("Exenta", GetType(System.String))
        Dim Gravada_detVenta As New DataColumn("Gravada", GetType(System.String))
        Dim Iva_detVenta As New DataColumn("Iva", GetType(System.String))
        Dim PorIva_detVenta As New DataColumn("PorIva", GetType(System.String))
        Dim PorDesc_detVenta As New DataColumn("PorDesc", GetType(System.String))
        Dim Descuento_detVenta As New DataColumn("Descuento", GetType(System.String))
        Dim Eliminado_detVenta As New DataColumn("Eliminado", GetType(System.Int16))
        Dim UltimoCosto_detVenta As New DataColumn("UltimoCosto", GetType(System.String))
        Dim CodMoneda_detVenta As New DataColumn("CodMoneda", GetType(System.Int64))
        Dim Precioventabruto As New DataColumn("Precioventabruto", GetType(System.String))
        Dim Precioventaneto As New DataColumn("Precioventaneto", GetType(System.String))
        Dim Precioventalista_detVenta As New DataColumn("Precioventalista", GetType(System.String))
        Dim Costopromedio As New DataColumn("Costopromedio", GetType(System.String))
        Dim Porcencomi As New DataColumn("Porcencomi", GetType(System.String))
        Dim LINEAPEDIDO As New DataColumn("LINEAPEDIDO", GetType(System.String))

        detVentas.Columns.Add(lin_detventa)
        detVentas.Columns.Add(cod_detventa)
        detVentas.Columns.Add(desc_detventa)
        detVentas.Columns.Add(cant_detventa)
        detVentas.Columns.Add(Precioventabruto)
        detVentas.Columns.Add(Precioventaneto)
        detVentas.Columns.Add(Precioventalista_detVenta)
        detVentas.Columns.Add(Exenta_detVenta)
        detVentas.Columns.Add(Gravada_detVenta)
        detVentas.Columns.Add(Eliminado_detVenta)
        detVentas.Columns.Add(CodProducto_detventa)
        detVentas.Columns.Add(Iva_detVenta)
        detVentas.Columns.Add(PorIva_detVenta)
        detVentas.Columns.Add(PorDesc_detVenta)
        detVentas.Columns.Add(Costopromedio)
        detVentas.Columns.Add(UltimoCosto_detVenta)
        detVentas.Columns.Add(DescuentoL_detventa)
        detVentas.Columns.Add(Descuento_detVenta)
        detVentas.Columns.Add(CodMoneda_detVenta)
        detVentas.Columns.Add(Porcencomi)
        detVentas.Columns.Add(LINEAPEDIDO)
    End Sub

    ''' <summary>
    ''' Every TxtMoneda field read here must hold numeric text, since CType to Decimal throws
    ''' otherwise. lineaPedido defaults to 0 and is stored in LINEAPEDIDO.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)

        Dim Cantidad As Decimal = CType(TxtMoneda3.Text, Decimal)
        Dim Preciov As Decimal = CType(TxtMoneda4.Text, Decimal)
        Dim Preciovneto As Decimal
        Dim Exenta As Decimal
        Dim LDescu As Decimal = CType(TxtMoneda29.Text, Decimal)
        Dim Gravada As Decimal = CType(TxtMoneda6.Text, Decimal)
        ultimocosto = CType(TxtMoneda18.Text, Decimal)
        Dim costopromedio As Decimal = CType(TxtMoneda28.Text, Decimal)
        Dim gravadadiscr As Decimal = CType(TxtMoneda19.Text, Decimal)
        Dim exentadiscr As Decimal = CType(TxtMoneda20.Text, Decimal)
        Dim Iva As Decimal
        Dim pDescuento As Decimal
        Dim DescuentoUnitario As Decimal
        Dim Descuento As Decimal
        Dim DescGravada As Decimal = CType(TxtMoneda21.Text, Decimal)
        Dim DescExcenta As Decimal = CType(TxtMoneda22.Text, Decimal)
        Dim DescTotal As Decimal = CType(TxtMoneda23.Text, Decimal)

        Dim porcentajeIva As Decimal
        Dim PorcIva As Decimal

        ' porcentajeIva later divides the net price and PorcIva is the rate in the IVA formula.
        ' With CALCIVA = 1 and a nonzero TxtMoneda6 they come from TxtMoneda23 and TxtMoneda22;
        ' every other case uses TxtMoneda20 and TxtMoneda19.
        If Principal.CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then 'V.EXONERADA
                porcentajeIva = exentadiscr
                PorcIva = gravadadiscr
            Else
                porcentajeIva = DescTotal
                PorcIva = DescExcenta
            End If
        Else
            porcentajeIva = exentadiscr
            PorcIva = gravadadiscr
        End If
        pDescuento = LDescu
        ' The cap at 100 applies only to pDescuento. The rounded exempt and taxed amounts below
        ' use the capped pDescuento.
        If pDescuento > 100 Then pDescuento = 100


        ' These use the unrounded discount: Cantidad 2, Preciov 100 and pDescuento 10 give 10 per
        ' unit and 20 in total.
        DescuentoUnitario = Preciov * pDescuento / 100
        Descuento = Cantidad * Preciov * pDescuento / 100
        ' TxtMoneda6 still holds its original text here; it is overwritten only after this
        ' calculation. The exempt branch runs when that text is 0 and the uncapped LDescu is not
        ' 100, or when porcentajeIva is 0, which also keeps the later division by porcentajeIva
        ' from running with zero.
        If ((TxtMoneda6.Text = 0 And LDescu <> 100) Or porcentajeIva = 0) Then
            ' The per-unit discount is rounded to canDecimales before multiplying: with
            ' canDecimales 0, Cantidad 2, Preciov 100 and pDescuento 10 this is round(2 * (100 -
            ' 10)) = 180.
            Exenta = System.Math.Round((Cantidad * (Preciov - System.Math.Round((Preciov * pDescuento / 100), canDecimales))), canDecimales)
            Gravada = 0
            Iva = 0
            If Preciovneto = 0 Then
                Preciovneto = (Preciov - (DescuentoUnitario))
            End If
        Else
            Exenta = 0
            Gravada = System.Math.Round((Cantidad * (Preciov - System.Math.Round((Preciov * pDescuento / 100), canDecimales))), canDecimales)

            If Preciovneto = 0 Then
                Preciovneto = (Preciov - (DescuentoUnitario))
            End If

            ' The net price is divided by porcentajeIva and rounded to 2 places, then IVA is
            ' quantity times that times PorcIva over 100: net 90, porcentajeIva 1.1 and PorcIva 10
            ' give 81.82, then round(16.364, 2) = 16.36.
            Preciovneto = System.Math.Round((Preciovneto / porcentajeIva), 2)
            Iva = System.Math.Round(((Cantidad * Preciovneto * PorcIva) / 100), 2)
        End If
        ' The table joins myDataSet only once; adding a table of the same name again would throw.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If

        TxtMoneda18.Text = ultimocosto
        ' Exenta and Gravada are written back to TxtMoneda5 and TxtMoneda6 because the row
        ' assignments below copy those fields' text.
        TxtMoneda5.TextoSQL(CStr(Exenta))
        TxtMoneda6.TextoSQL(CStr(Gravada))

        'Evaluar si se edita o si se agrega
        If EstadoDetalle = 2 Then
            detVentas.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detVentas.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Linea - 1).Item("precioventaneto") = Preciovneto
            detVentas.Rows(Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Linea - 1).Item("Iva") = Iva
            detVentas.Rows(Linea - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Linea - 1).Item("PorIva") = PorcIva
            detVentas.Rows(Linea - 1).Item("PorDesc") = pDescuento
            detVentas.Rows(Linea - 1).Item("Descuento") = Descuento
            detVentas.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Linea - 1).Item("Eliminado") = 0
            detVentas.Rows(Linea - 1).Item("Porcencomi") = TxtMoneda30.Text
            ' CodProducto and CodMoneda come from sentFuncion.Validar_Tabla keyed on the code in
            ' TextBox9 and Principal.EmpCodigo.
            detVentas.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Linea - 1).Item("LINEAPEDIDO") = lineaPedido
            ' Edit state is reset so the next call appends. ultimaLinea keeps the 1-based line just
            ' edited.
            ultimaLinea = Linea
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim Fila As DataRow
            ' Lin is the row count plus one and the new row is appended last, so index drr - 1 is
            ' that row: with 3 rows, drr is 4 and the row sits at index 3.
            Dim drr As Integer = detVentas.Rows.Count + 1
            Fila = detVentas.NewRow()
            Fila("Lin") = drr

            detVentas.Rows.Add(Fila)
            detVentas.Rows(drr - 1).Item("Codigo") = TextBox9.Text
            detVentas.Rows(drr - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(drr - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(drr - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(drr - 1).Item("precioventaneto") = Preciovneto
            detVentas.Rows(drr - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(drr - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(drr - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(drr - 1).Item("Iva") = Iva
            detVentas.Rows(drr - 1).Item("PorIva") = PorcIva
            detVentas.Rows(drr - 1).Item("PorDesc") = pDescuento
            detVentas.Rows(drr - 1).Item("Descuento") = Descuento
            detVentas.Rows(drr - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(drr - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(drr - 1).Item("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(drr - 1).Item("Eliminado") = 0
            detVentas.Rows(drr - 1).Item("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(drr - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(drr - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(drr - 1).Item("LINEAPEDIDO") = lineaPedido
            ' ultimaLinea 0 records that this save appended rather than edited.
            ultimaLinea = 0

        End If

        ' Totals are recomputed after the row changes so they include this line.
        MakeTotales()

    End Sub

End Class
End Namespace

' Sets up the debit-note entry form and keeps its in-memory line-item table. On load it resets
' panels and fields, fixes the window title, report name and line count, builds six tables, and
' marks this machine active for the chosen comprobante type through sentdetpc before starting a
' new document. MakeTable defines the detVentas columns. MakeDataSet reads the current line's
' quantity, price, discount and rate fields, puts the line amount in either the exempt or the
' taxed column, then overwrites the edited row or appends a new one before MakeTotales runs.
' EstadoDetalle and the 1-based Linea choose between edit and append, and both are reset after an
' edit.
Imports System.Data
Imports CrystalDecisions.CrystalReports.Engine

Namespace Stock
Partial Public Class Debitos_FacturacionElectronica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fields and panels are cleared before the tables are built, and Nuevo and CantidadesNeg run
    ''' only after every table exists and the machine check is done.
    ''' </summary>
    Private Sub _Load()
        HabilitarBotones()
        Texto()
        limpiar()
        limpiarDetalle()
        limpiarP4()
        limpiarP5()

        ' The form opens on Panel4 raised to the front, with Panel5 hidden.
        Panel5.Visible = False
        Panel4.Visible = True
        Panel4.BringToFront()
        lbl()
        MoverLinea(Me, False)
        CargarDatos = True
        IvaPredeterminado()
        Me.Text = "Débitos"
        nombrereport = "infactura"
        cantidadLineas = 19

        MakeTable()
        MakeTableCheque()
        MakeTableFormaCobro()
        MakeTableNotaCredito()
        MakeTableTarjeta()
        MakeTableMaquina()

        ' Passes 1 as the last argument to flag this machine as active for the type held in
        ' txtTipoComprobante.Tag. On a False result the type is cleared (Tag 0, empty text and
        ' label) and focus returns to it, so the user must choose a type again.
        If Not sentdetpc.ModificarActivoDetpc(Principal.EmpCodigo, Principal.SucCodigo, Principal.IpMaquina, txtTipoComprobante.Tag, Principal.UsuCodigo, 1) Then
            Mensaje("Ha ocurrido un error al intentar activar esta máquina")
            txtTipoComprobante.Tag = 0
            txtTipoComprobante.Text = ""
            Label20.Text = ""
            txtTipoComprobante.Focus()
        End If


        Dim myDecimales(3, 2) As Decimal

        Dim ctrl As Control
        ' Controls is not recursive, so only TxtMoneda controls placed directly in Panel5 get the
        ' bold 10.25 font; any inside a nested container keep their font.
        For Each ctrl In Panel5.Controls
            If TypeOf ctrl Is TxtMoneda.TxtMoneda Then
                ctrl.Font = New Font("Microsoft Sans Serif", 10.25, FontStyle.Bold)
            End If
        Next

        Nuevo()
        CantidadesNeg()

        ' Raised last so it sits above Panel4, which was brought to the front earlier.
        WinPopup1.BringToFront()

    End Sub

    ''' <summary>
    ''' The Add order, not the declaration order, fixes column positions, giving 21 columns. Amounts
    ''' and percentages are String columns, so values are stored as text and must be converted
    ''' before any arithmetic. Only Lin, CodProducto and CodMoneda are Int64, and Eliminado is
    ''' Int16.
    ''' </summary>
    Private Sub MakeTable()
        detVentas = New DataTable("detVentas")
        Dim Lin As New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim Codigo As New DataColumn("Codigo", Type.GetType("System.String"))
        Dim CodProducto As New DataColumn("CodProducto", Type.GetType("System.Int64"))
        Dim Descripcion As New DataColumn("Descripcion", Type.GetType("System.String"))
        Dim Cantidad As New DataColumn("Cantidad", Type.GetType("System.String"))
        Dim DescuentoLinea As New DataColumn("DescuentoLinea", Type.GetType("System.String"))
        Dim Exenta As New DataColumn("Exenta", Type.GetType("System.String"))
        Dim Gravada As New DataColumn("Gravada", Type.GetType("System.String"))
        Dim Iva As New DataColumn("Iva", Type.GetType("System.String"))
        Dim PorIva As New DataColumn("PorIva", Type.GetType("System.String"))
        Dim PorDesc As New DataColumn("PorDesc", Type.GetType("System.String"))
        Dim Descuento As New DataColumn("Descuento", Type.GetType("System.String"))
        Dim Eliminado As New DataColumn("Eliminado", Type.GetType("System.Int16"))
        Dim UltimoCostoCol As New DataColumn("UltimoCosto", Type.GetType("System.String"))
        Dim CodMoneda As New DataColumn("CodMoneda", Type.GetType("System.Int64"))
        Dim Precioventabruto As New DataColumn("Precioventabruto", Type.GetType("System.String"))
        Dim Precioventaneto As New DataColumn("Precioventaneto", Type.GetType("System.String"))
        Dim PrecioventalistaCol As New DataColumn("Precioventalista", Type.GetType("System.String"))
        Dim Costopromedio As New DataColumn("Costopromedio", Type.GetType("System.String"))
        Dim PorCenCom As New DataColumn("Porcencomi", Type.GetType("System.String"))
        Dim LineaPedido As New DataColumn("LINEAPEDIDO", Type.GetType("System.String"))
        detVentas.Columns.Add(Lin)
        detVentas.Columns.Add(Codigo)
        detVentas.Columns.Add(Descripcion)
        detVentas.Columns.Add(Cantidad)
        detVentas.Columns.Add(Precioventabruto)
        detVentas.Columns.Add(Precioventaneto)
        detVentas.Columns.Add(PrecioventalistaCol)
        detVentas.Columns.Add(Exenta)
        detVentas.Columns.Add(Gravada)
        detVentas.Columns.Add(Eliminado)
        detVentas.Columns.Add(CodProducto)
        detVentas.Columns.Add(Iva)
        detVentas.Columns.Add(PorIva)
        detVentas.Columns.Add(PorDesc)
        detVentas.Columns.Add(Costopromedio)
        detVentas.Columns.Add(UltimoCostoCol)
        detVentas.Columns.Add(DescuentoLinea)
        detVentas.Columns.Add(Descuento)
        detVentas.Columns.Add(CodMoneda)
        detVentas.Columns.Add(PorCenCom)
        detVentas.Columns.Add(LineaPedido)
    End Sub

    ''' <summary>
    ''' CDec on the text boxes throws if any of them holds non-numeric text. lineaPedido is written
    ''' to LINEAPEDIDO unchanged, so a line not tied to an order keeps the default 0.
    ''' </summary>
    Private Sub MakeDataSet(Optional ByVal lineaPedido As Integer = 0)
        Dim precioventa As Decimal
        Dim myIvaUnitario As Decimal
        Dim IvaTotal As Decimal
        Dim ivaTotalGral As Decimal


        Dim PrecioBruto As Decimal
        Dim PrecioDescuento As Decimal
        Dim PrecioNeto As Decimal
        Dim myPorcentajeIva As Decimal
        Dim PrecioUnitario As Decimal
        Dim myPrecioNeto As Decimal
        Dim myTotalNeto As Decimal
        Dim myDescuento As Decimal
        Dim myPorcentajeDescuento As Decimal
        Dim myCantidad As Decimal = CDec(Me.TxtMoneda3.Text)
        Dim PrecioVentaLinea As Decimal = CDec(TxtMoneda4.Text)
        Dim myPrecioVentaNeto As Decimal
        Dim NetoLinea As Decimal
        Dim myPrecioVenta As Decimal
        Dim myPorcenIva As Decimal


        Dim porcenDescLin As Decimal
        Dim myCostoPromedio As Decimal
        Dim iva_neto As Decimal = CDec(TxtMoneda29.Text)

        Dim costopromedio As Decimal = CDec(TxtMoneda6.Text)
        ultimocosto = CDec(TxtMoneda18.Text)
        PrecioUnitario = CDec(TxtMoneda28.Text)
        Dim descuento As Decimal
        Dim descuentoGravado As Decimal = CDec(TxtMoneda19.Text)
        Dim precioNetoNeto As Decimal = CDec(TxtMoneda20.Text)
        Dim comisionBrut As Decimal
        Dim comisionNet As Decimal
        Dim porSinIva As Decimal
        Dim porConIva As Decimal
        Dim preciosinIva As Decimal
        Dim precioconIva As Decimal
        Dim descuentosinIva As Decimal
        Dim descuentoconIva As Decimal
        Dim porcomisinBruto As Decimal = CDec(TxtMoneda21.Text)
        Dim porcomisinNeto As Decimal = CDec(TxtMoneda22.Text)

        Dim preciosinIva1 As Decimal = CDec(TxtMoneda23.Text)
        Dim preciocongravadoIva As Decimal = 0
        ' Chooses the divisor comisionNet and the rate comisionBrut. When CALCIVA is 1 and
        ' TxtMoneda6 is non-zero, they come from TxtMoneda23 and TxtMoneda22. Otherwise they come
        ' from TxtMoneda20 and TxtMoneda19. TxtMoneda6 is read here before it is overwritten
        ' further down, so its previous content drives this choice.
        If Principal.CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                comisionNet = precioNetoNeto
                comisionBrut = descuentoGravado
            Else
                comisionNet = preciosinIva1
                comisionBrut = porcomisinNeto

            End If

        Else

            comisionNet = precioNetoNeto
            comisionBrut = descuentoGravado


        End If

        porcenDescLin = iva_neto


        ' Caps the line discount percentage at 100 so the discounted price cannot go below zero.
        ' Negative values are not limited.
        If porcenDescLin > 100 Then
            porcenDescLin = 100
        End If


        ' myPorcentajeDescuento is the discount per unit and myDescuento the discount for the
        ' whole line. For example, price 100 at 10% and quantity 2 give 10 and 20.
        myPorcentajeDescuento = ((PrecioVentaLinea * porcenDescLin) / 100)
        myDescuento = ((myCantidad * PrecioVentaLinea * porcenDescLin) / 100)

        ' Exempt path, taken when TxtMoneda6 was 0 and the discount is not exactly 100, or when
        ' the divisor is 0, which also avoids dividing by zero below. The per-unit discount is
        ' rounded to canDecimales before subtracting. With quantity 2, price 100, 10% and
        ' canDecimales 2, the exempt total is 2 × (100 − 10) = 180. The taxed amount and the tax
        ' are 0.
        If (TxtMoneda6.Text = 0 And iva_neto <> 100) Or
            comisionNet = 0 Then
            myTotalNeto = Math.Round(myCantidad * (PrecioVentaLinea - Math.Round((PrecioVentaLinea * porcenDescLin) / 100, canDecimales)), canDecimales)
            myPrecioVentaNeto = 0
            myPorcentajeIva = 0
            ' IvaTotal is always 0 here because it is never assigned earlier, so it becomes the
            ' unrounded discounted unit price.
            If IvaTotal = 0 Then
                IvaTotal = PrecioVentaLinea - myPorcentajeDescuento
            End If
        Else
            ' Taxed path: the same discounted amount goes to the taxed column instead. With
            ' divisor 1.1 and rate 10, the unit value is round(90 / 1.1, 2) = 81.82, and the tax
            ' is round(2 × 81.82 × 10 / 100, 2) = 16.36.
            myTotalNeto = 0
            myPrecioVentaNeto = Math.Round(myCantidad * (PrecioVentaLinea - Math.Round((PrecioVentaLinea * porcenDescLin) / 100, canDecimales)), canDecimales)
            If IvaTotal = 0 Then
                IvaTotal = PrecioVentaLinea - myPorcentajeDescuento
            End If
            IvaTotal = Math.Round(IvaTotal / comisionNet, 2)
            myPorcentajeIva = Math.Round((myCantidad * IvaTotal * comisionBrut) / 100, 2)


        End If


        ' The table is attached to myDataSet only once, because adding a second table with the
        ' same name would throw.
        If Me.myDataSet.Tables.Contains("detVentas") = False Then
            Me.myDataSet.Tables.Add(detVentas)
        End If

        TxtMoneda18.Text = CStr(ultimocosto)
        ' TextoSQL writes the computed exempt and taxed amounts back to the fields, and the row
        ' below then copies them from those fields.
        TxtMoneda5.TextoSQL(CStr(myTotalNeto))
        TxtMoneda6.TextoSQL(CStr(myPrecioVentaNeto))

        ' Edit mode: overwrites the fields of row Linea − 1, where Linea is 1-based, and leaves
        ' its Lin unchanged. Linea and EstadoDetalle are reset afterwards so the next call appends
        ' unless edit mode is set again.
        If EstadoDetalle = 2 Then

            detVentas.Rows(Me.Linea - 1).Item("Codigo") = TextBox9.Text
            detVentas.Rows(Me.Linea - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(Me.Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Me.Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Me.Linea - 1).Item("precioventaneto") = IvaTotal
            detVentas.Rows(Me.Linea - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(Me.Linea - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Me.Linea - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Me.Linea - 1).Item("Iva") = myPorcentajeIva
            detVentas.Rows(Me.Linea - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(Me.Linea - 1).Item("PorIva") = comisionBrut
            detVentas.Rows(Me.Linea - 1).Item("PorDesc") = porcenDescLin
            detVentas.Rows(Me.Linea - 1).Item("Descuento") = myDescuento
            detVentas.Rows(Me.Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Me.Linea - 1).Item("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(Me.Linea - 1).Item("Eliminado") = 0
            detVentas.Rows(Me.Linea - 1).Item("Porcencomi") = TxtMoneda30.Text
            ' CodProducto and CodMoneda are looked up by the barcode in TextBox9 for the current
            ' company, which takes two separate lookups per row.
            detVentas.Rows(Me.Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Me.Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(Me.Linea - 1).Item("LINEAPEDIDO") = lineaPedido
            ' Keeps the 1-based number of the edited row; after an append it is 0.
            ultimaLinea = Me.Linea

            Me.Linea = 0
            EstadoDetalle = 0

        Else
            ' Append mode: Lin is Rows.Count + 1, so numbering stays 1-based and contiguous only
            ' while no rows are removed. The fields are then set through index mylin − 1, which
            ' relies on the new row being last.
            Dim row As DataRow
            Dim mylin As Integer
            mylin = detVentas.Rows.Count + 1

            row = detVentas.NewRow
            row.Item("Lin") = mylin
            detVentas.Rows.Add(row)

            detVentas.Rows(mylin - 1).Item("Codigo") = TextBox9.Text
            detVentas.Rows(mylin - 1).Item("Descripcion") = TextBox10.Text
            detVentas.Rows(mylin - 1).Item("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(mylin - 1).Item("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(mylin - 1).Item("precioventaneto") = IvaTotal
            detVentas.Rows(mylin - 1).Item("precioventalista") = precioventalista
            detVentas.Rows(mylin - 1).Item("Exenta") = TxtMoneda5.Text
            detVentas.Rows(mylin - 1).Item("Gravada") = TxtMoneda6.Text
            detVentas.Rows(mylin - 1).Item("Iva") = myPorcentajeIva
            detVentas.Rows(mylin - 1).Item("PorIva") = comisionBrut
            detVentas.Rows(mylin - 1).Item("PorDesc") = porcenDescLin
            detVentas.Rows(mylin - 1).Item("Descuento") = myDescuento
            detVentas.Rows(mylin - 1).Item("DescuentoLinea") = TxtMoneda29.Text
            detVentas.Rows(mylin - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(mylin - 1).Item("Costopromedio") = TxtMoneda28.Text
            detVentas.Rows(mylin - 1).Item("Eliminado") = 0
            detVentas.Rows(mylin - 1).Item("Porcencomi") = TxtMoneda30.Text
            detVentas.Rows(mylin - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(mylin - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, Principal.EmpCodigo)
            detVentas.Rows(mylin - 1).Item("LINEAPEDIDO") = lineaPedido

            ultimaLinea = 0

        End If

        ' Totals are recomputed after every append or edit, so they always include the row just
        ' written.
        MakeTotales()

    End Sub

End Class
End Namespace

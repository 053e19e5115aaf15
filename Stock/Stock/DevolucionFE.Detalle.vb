' Builds and shows the line items of a return. CargarDetalle fills the entry controls one row at a
' time, from either a saved return's detail or a copy of the sale table, and calls MakeDataSet for
' each row. MakeDataSet works out the discount, the exempt or taxed amount, the IVA and the net
' price, then appends the row to detDevolucion. MakeTable defines that table's columns, and
' MakeDataStyle shows seven of them in dgDetalle. The form's controls act as a shared buffer:
' values are written into TextBox9/10 and the TxtMoneda fields, read back by MakeDataSet and
' cleared by LimpiarDetalle, while CargarLinea copies a row back into them and sets EstadoDetalle
' to 2 so the next MakeDataSet overwrites that row instead of adding one.
Imports System.Data.SqlClient
Imports BD.BD
Imports Funcion.Funcion
Imports Stock.Principal

Namespace Stock
Partial Public Class DevolucionFE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the alternate coefficient that MakeDataSet uses instead of TxtMoneda20 when CALCIVA is
    ''' 1 and the line is taxed.
    ''' </summary>
    Friend WithEvents TxtMoneda23 As TxtMoneda.TxtMoneda
    ''' <summary>
    ''' Holds the alternate IVA percentage that MakeDataSet pairs with TxtMoneda23 under the same
    ''' condition.
    ''' </summary>
    Friend WithEvents TxtMoneda22 As TxtMoneda.TxtMoneda

    ''' <summary>
    ''' With tipo 0, the lines come from the return numbered in TextBox1 and are loaded as stored.
    ''' With any other tipo, they come from the sale in dtVenta and are loaded with the quantity
    ''' still left to return. Either way, detDevolucion is rebuilt from scratch, and the grid is
    ''' rebound even if a row throws.
    ''' </summary>
    Public Sub CargarDetalle(ByVal tipo As Byte)

        'limpiar detalle actual
        LimpiarDetalle()

        ' Assigned outside the Try, so the Finally block can always clear it.
        Dim copiatabla As DataTable

        Select Case tipo
            Case 0
                ' Val turns a non-numeric or empty TextBox1 into 0 instead of throwing.
                copiatabla = sentDevolucion.DsRecorrerDetalle(Val(Me.TextBox1.Text))
            Case Else
                ' Copy gives a separate table, so clearing its rows in Finally leaves dtVenta
                ' intact.
                copiatabla = dtVenta.Copy
        End Select
        ' Emptying the table first makes MakeDataSet number the new rows from 1 (Lin = count + 1).
        ' EstadoDetalle must not be 2 here, or the first MakeDataSet would try to overwrite a row
        ' that no longer exists.
        detDevolucion.Rows.Clear()

        Try
            Dim i As Integer
            Dim precio, Cantidad As Decimal


            If tipo = 0 Then
                For i = 0 To copiatabla.Rows.Count - 1
                    TextBox9.Tag = copiatabla.Rows(i)("CODPRODUCTO")
                    TextBox9.Text = copiatabla.Rows(i)("CODIGOBARRA")
                    TextBox10.Text = copiatabla.Rows(i)("DESPRODUCTO")
                    TextBox10.Tag = copiatabla.Rows(i)("CODMONEDA")
                    ClienteExento = copiatabla.Rows(i)("CLIENTEEXENTO")
                    ' Called after the row's currency code is in TextBox10.Tag and ClienteExento
                    ' is set, and before any amount is written.
                    DecimalCotizacionProducto()
                    CotizacionMonedaProducto()
                    TxtMoneda19.TextoSQL(CDec(copiatabla.Rows(i)("IVA")))
                    TxtMoneda20.TextoSQL(CDec(copiatabla.Rows(i)("COHEFICIENTE")))
                    Cantidad = CDec(copiatabla.Rows(i)("CANTIDADDEVUELTA"))
                    TxtMoneda3.TextoSQL(Cantidad)
                    precio = CDec(copiatabla.Rows(i)("PRECIOBRUTO"))
                    TxtMoneda4.TextoSQL(precio)
                    TxtMoneda18.TextoSQL(CDec(copiatabla.Rows(i)("COSTOULTIMO")))
                    TxtMoneda21.TextoSQL(CDec(copiatabla.Rows(i)("DESC")))
                    ' precioventalista is a form field that MakeDataSet stores in the row. Saved
                    ' returns give it no list price, so it is reset to avoid carrying over a
                    ' previous value.
                    precioventalista = 0
                    TxtMoneda14.TextoSQL(CDec(copiatabla.Rows(i)("COSTOPROMEDIO")))

                    'PARA CASO DE EXENTA
                    If ClienteExento <> 1 Then
                        ' Puts the undiscounted total in exenta when the product has no IVA and in
                        ' gravada otherwise. For example, a price of 50 and 3 units gives 150 in
                        ' TxtMoneda6 when IVA is non-zero. MakeDataSet reads the "0" left in
                        ' TxtMoneda6 as the exempt marker and then recomputes both amounts with
                        ' the discount.
                        If copiatabla.Rows(i)("IVA") = 0 Then
                            TxtMoneda5.TextoSQL(Math.Round(precio * Cantidad, Candecimales))
                            Me.TxtMoneda6.Text = 0
                        Else
                            Me.TxtMoneda5.Text = 0
                            TxtMoneda6.TextoSQL(Math.Round(precio * Cantidad, Candecimales))
                        End If
                    Else
                        TxtMoneda5.TextoSQL(Math.Round(precio * Cantidad, Candecimales))
                        Me.TxtMoneda6.Text = 0
                    End If
                    ' Builds the detDevolucion row from the controls just filled. The controls are
                    ' then cleared for the next row.
                    MakeDataSet()
                    Call LimpiarDetalle()
                Next
            Else
                For i = 0 To copiatabla.Rows.Count - 1
                    ' Only lines with quantity still to return are loaded. That quantity is the
                    ' sold CANTIDAD minus cantidad_devuelta for the invoice in TextBox7.Tag and
                    ' the product. For example, sold 5 and returned 2 loads 3, while sold 5 and
                    ' returned 5 skips the line.
                    If CDec(copiatabla.Rows(i)("CANTIDAD")) - sentDevolucion.cantidad_devuelta(CLng(TextBox7.Tag), copiatabla.Rows(i)("CODPRODUCTO")) > 0 Then
                        TextBox9.Tag = copiatabla.Rows(i)("CODPRODUCTO")
                        TextBox9.Text = copiatabla.Rows(i)("CODIGOBARRA")
                        TextBox10.Text = copiatabla.Rows(i)("DESPRODUCTO")
                        TextBox10.Tag = copiatabla.Rows(i)("CODMONEDA")
                        ClienteExento = copiatabla.Rows(i)("CLIENTEEXENTO")
                        DecimalCotizacionProducto()
                        CotizacionMonedaProducto()

                        TxtMoneda19.TextoSQL(CDec(copiatabla.Rows(i)("IVA")))
                        TxtMoneda20.TextoSQL(CDec(copiatabla.Rows(i)("COHEFICIENTE")))

                        'Lo hago asi porque trabajo con uno menos
                        Cantidad = CDec(copiatabla.Rows(i)("CANTIDAD")) - sentDevolucion.cantidad_devuelta(CLng(TextBox7.Tag), copiatabla.Rows(i)("CODPRODUCTO"))
                        TxtMoneda3.TextoSQL(Cantidad)

                        ' The sale table names its price column PRECIOVENTABRUTO, while the saved
                        ' return uses PRECIOBRUTO.
                        precio = CDec(copiatabla.Rows(i)("PRECIOVENTABRUTO"))

                        TxtMoneda4.TextoSQL(precio)
                        TxtMoneda18.TextoSQL(CDec(copiatabla.Rows(i)("COSTOULTIMO")))
                        TxtMoneda21.TextoSQL(CDec(copiatabla.Rows(i)("DESC")))
                        precioventalista = CDec(copiatabla.Rows(i)("PRECIOVENTALISTA"))
                        TxtMoneda14.TextoSQL(CDec(copiatabla.Rows(i)("COSTOPROMEDIO")))

                        'PARA CASO DE EXENTA
                        If ClienteExento <> 1 Then
                            If copiatabla.Rows(i)("IVA") = 0 Then
                                TxtMoneda5.TextoSQL(Math.Round(precio * Cantidad, Candecimales))
                                Me.TxtMoneda6.Text = 0
                            Else
                                Me.TxtMoneda5.Text = 0
                                TxtMoneda6.TextoSQL(Math.Round(precio * Cantidad, Candecimales))
                            End If
                        Else
                            TxtMoneda5.TextoSQL(Math.Round(precio * Cantidad, Candecimales))
                            Me.TxtMoneda6.Text = 0
                        End If

                        MakeDataSet()
                    End If
                    ' Runs for skipped lines too, so no values from a skipped line stay in the
                    ' controls.
                    Call LimpiarDetalle()
                Next
                ' If no line had quantity left, the invoice reference is reset and the method
                ' leaves. The Finally block still runs and clears the grid, but the focus step at
                ' the end is skipped.
                If detDevolucion.Rows.Count = 0 Then
                    Principal.Mensaje("La Factura ya fue completamente devuelta", WinPopup1)
                    TextBox7.Tag = 0
                    TextBox7.Text = ""
                    TextBox7.Focus()
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ' The error is shown and loading stops. Rows already added are still bound by the
            ' Finally block.
            MsgBox(ex.ToString)
        Finally

            copiatabla.Rows.Clear()
            ' The style is rebuilt on every load, because the empty-table branch below clears it.
            MakeDataStyle()

            Try

                If detDevolucion.Rows.Count <> 0 Then
                    dgDetalle.DataSource = detDevolucion
                    ' Selects the last row added, which is Rows.Count - 1 because the grid is
                    ' zero-based.
                    Dim Ultima As Integer = detDevolucion.Rows.Count - 1
                    Dim dr As New DataGridCell(Ultima, 0)
                    dgDetalle.CurrentCell = dr
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End Try

        ' After a saved return is loaded, focus goes to cmdNuevo. After a sale is loaded, it goes
        ' to TextBox17 for further entry.
        If tipo = 0 Then Me.cmdNuevo.Focus() Else TextBox17.Focus()

    End Sub

    ''' <summary>
    ''' Creates detDevolucion with every column that MakeDataSet fills. Amounts and quantities are
    ''' String columns holding the text of the TxtMoneda controls, and CargarLinea converts them
    ''' back to Decimal. The table name must match the MappingName used in MakeDataStyle.
    ''' </summary>
    Private Sub MakeTable()

        'Definimos la Tabla detDevolucion
        detDevolucion = New DataTable("detDevolucion")

        'Definimos las columnas
        Dim ColLin As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim colCodigo As DataColumn = New DataColumn("Codigo", GetType(System.String))
        Dim colCodProducto As DataColumn = New DataColumn("CodProducto", GetType(System.Int64))
        Dim colCodLinea As DataColumn = New DataColumn("CodLinea", GetType(System.Int64))
        Dim colDescripcion As DataColumn = New DataColumn("Descripcion", GetType(System.String))
        Dim colCantidad As DataColumn = New DataColumn("Cantidad", GetType(System.String))
        Dim colExenta As DataColumn = New DataColumn("Exenta", GetType(System.String))
        Dim colGravada As DataColumn = New DataColumn("Gravada", GetType(System.String))
        Dim colIva As DataColumn = New DataColumn("Iva", GetType(System.String))
        Dim colPorIva As DataColumn = New DataColumn("PorIva", GetType(System.String))
        Dim colPorDesc As DataColumn = New DataColumn("PorDesc", GetType(System.String))
        Dim colDescuento As DataColumn = New DataColumn("Descuento", GetType(System.String))
        Dim colEliminado As DataColumn = New DataColumn("Eliminado", GetType(System.Int16))
        Dim ColUltimoCosto As DataColumn = New DataColumn("UltimoCosto", GetType(System.String))
        Dim ColcodMoneda As DataColumn = New DataColumn("CodMoneda", GetType(System.Int64))
        Dim ColprecioventaBruto As DataColumn = New DataColumn("Precioventabruto", GetType(System.String))
        Dim ColprecioventaNeto As DataColumn = New DataColumn("Precioventaneto", GetType(System.String))
        Dim Colprecioventalista As DataColumn = New DataColumn("Precioventalista", GetType(System.String))
        Dim ColCostoPromedio As New DataColumn("Costopromedio", GetType(System.String))
        Dim ColPorceComi As DataColumn = New DataColumn("Porcencomi", GetType(System.String))

        'Agregamos las columnas definidas previamente

        detDevolucion.Columns.Add(ColLin)
        detDevolucion.Columns.Add(colCodigo)
        detDevolucion.Columns.Add(colDescripcion)
        detDevolucion.Columns.Add(colCantidad)
        detDevolucion.Columns.Add(ColprecioventaBruto)
        detDevolucion.Columns.Add(ColprecioventaNeto)
        detDevolucion.Columns.Add(Colprecioventalista)
        detDevolucion.Columns.Add(colExenta)
        detDevolucion.Columns.Add(colGravada)
        detDevolucion.Columns.Add(colEliminado)
        detDevolucion.Columns.Add(colCodProducto)
        detDevolucion.Columns.Add(colCodLinea)
        detDevolucion.Columns.Add(colIva)
        detDevolucion.Columns.Add(colPorIva)
        detDevolucion.Columns.Add(colPorDesc)
        detDevolucion.Columns.Add(ColCostoPromedio)
        detDevolucion.Columns.Add(ColUltimoCosto)
        detDevolucion.Columns.Add(colDescuento)
        detDevolucion.Columns.Add(ColcodMoneda)
        detDevolucion.Columns.Add(ColPorceComi)
    End Sub

    ''' <summary>
    ''' Every TxtMoneda read here must hold a number, because CDec throws on empty text. The only
    ''' exceptions are TxtMoneda18 and TxtMoneda14, which are defaulted to "0" below.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim precio As Decimal = CDec(TxtMoneda4.Text)
        Dim exenta As Decimal
        Dim gravada As Decimal
        Dim iva As Decimal
        Dim neto As Decimal
        Dim descuentounitario As Decimal
        Dim descuentototal As Decimal

        Dim porcivaproducto As Decimal = CDec(TxtMoneda19.Text)
        Dim porcivaalterno As Decimal = CDec(TxtMoneda22.Text)
        Dim coeficienteproducto As Decimal = CDec(TxtMoneda20.Text)
        Dim coeficientealterno As Decimal = CDec(TxtMoneda23.Text)
        Dim poriva As Decimal
        Dim coeficiente As Decimal
        Dim descuento As Decimal
        Dim porcdescgeneral As Decimal = CDec(Me.TxtMoneda17.Text)
        Dim porcdescproducto As Decimal = CDec(Me.TxtMoneda21.Text)

        ' Exempt clients get a coefficient and rate of 0. When CALCIVA is 1, taxed lines take the
        ' alternate pair from TxtMoneda23/22 and exempt lines keep the product's pair.
        If ClienteExento <> 1 Then
            If CALCIVA = 1 Then
                If TxtMoneda6.Text = "0" Then
                    coeficiente = coeficienteproducto
                    poriva = porcivaproducto
                Else
                    coeficiente = coeficientealterno
                    poriva = porcivaalterno
                End If
            Else
                coeficiente = coeficienteproducto
                poriva = porcivaproducto
            End If
        Else
            coeficiente = 0
            poriva = 0
        End If

        ' CALCDESC picks a single discount for the line: the general one in TxtMoneda17 or the
        ' product's own in TxtMoneda21.
        If CALCDESC = 1 Then
            descuento = porcdescgeneral
        Else
            descuento = porcdescproducto
        End If

        ' Worked example with Candecimales 2: a price of 110, quantity 2 and discount 10 give a
        ' unit discount of 11, a total discount of 22 and a neto of 99.
        descuentounitario = precio * descuento / 100
        descuentototal = Math.Round(cantidad * precio * descuento / 100, Candecimales)
        neto = precio - descuentounitario

        If TxtMoneda6.Text = "0" Then
            ' The unit discount is rounded before multiplying by the quantity, so the exempt or
            ' taxed total can differ slightly from quantity times price minus descuentototal.
            exenta = Math.Round(cantidad * (precio - Math.Round(precio * descuento / 100, Candecimales)), Candecimales)
            gravada = 0
            iva = 0
        Else
            exenta = 0
            gravada = Math.Round(cantidad * (precio - Math.Round(precio * descuento / 100, Candecimales)), Candecimales)
            ' The ClienteExento check keeps neto from being divided by the zero coefficient set
            ' for exempt clients. Continuing the example, a coefficient of 1.1 turns 99 into 90,
            ' and IVA at 10 gives 2 * 90 * 10 / 100 = 18. The IVA itself is not rounded.
            If ClienteExento <> 1 Then neto = neto / coeficiente
            iva = cantidad * neto * poriva / 100
        End If
        neto = Math.Round(neto, Candecimales)

        ' Empty cost fields default to "0" so the CDec calls below do not throw.
        If TxtMoneda18.Text = "" Then TxtMoneda18.Text = "0"
        If TxtMoneda14.Text = "" Then TxtMoneda14.Text = "0"

        Dim preciofacturaNeto As Decimal = CDec(TxtMoneda18.Text)
        Dim preciofacturaBruto As Decimal = CDec(TxtMoneda14.Text)

        ' Runs only when TextBox7 is empty and the product's currency tag differs from
        ' TextBox6.Tag. Both cost fields are then multiplied by TxtMoneda15 and divided by
        ' TxtMoneda1. For example, a cost of 10 with 5 and 2 becomes 25.
        If TextBox10.Tag <> TextBox6.Tag And TextBox7.Text.Length = 0 Then
            Dim cotizacionant As Decimal = CDec(TxtMoneda15.Text)
            Dim cotiverdad As Decimal = CDec(TxtMoneda1.Text)
            TxtMoneda18.TextoSQL(Math.Round((preciofacturaNeto * cotizacionant) / cotiverdad, Candecimales))
            TxtMoneda14.TextoSQL(Math.Round((preciofacturaBruto * cotizacionant) / cotiverdad, Candecimales))
        End If
        ' Writing the discounted amounts back means the row stores them instead of the
        ' undiscounted totals placed by CargarDetalle.
        TxtMoneda5.TextoSQL(CStr(exenta))
        TxtMoneda6.TextoSQL(CStr(gravada))

        ' In edit mode (EstadoDetalle 2), the field Me.Linea is 1-based and names the row being
        ' overwritten. Both are reset afterwards, so the next call appends again.
        If EstadoDetalle = 2 Then
            detDevolucion.Rows(Me.Linea - 1)("CodProducto") = TextBox9.Tag
            detDevolucion.Rows(Me.Linea - 1)("Codigo") = TextBox9.Text
            detDevolucion.Rows(Me.Linea - 1)("Descripcion") = TextBox10.Text
            detDevolucion.Rows(Me.Linea - 1)("Cantidad") = TxtMoneda3.Text
            ' Column names are matched without regard to case, so "precioventabruto" reaches the
            ' Precioventabruto column.
            detDevolucion.Rows(Me.Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(Me.Linea - 1)("precioventaneto") = neto
            detDevolucion.Rows(Me.Linea - 1)("precioventalista") = precioventalista
            detDevolucion.Rows(Me.Linea - 1)("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(Me.Linea - 1)("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(Me.Linea - 1)("Iva") = iva
            detDevolucion.Rows(Me.Linea - 1)("PorIva") = poriva
            detDevolucion.Rows(Me.Linea - 1)("PorDesc") = descuento
            detDevolucion.Rows(Me.Linea - 1)("Descuento") = descuentototal
            detDevolucion.Rows(Me.Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(Me.Linea - 1)("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(Me.Linea - 1)("Eliminado") = 0
            detDevolucion.Rows(Me.Linea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Me.Linea - 1)("CodMoneda") = TextBox10.Tag

            Me.Linea = 0
            EstadoDetalle = 0
        Else
            ' This local Linea shadows the form field. Because rows are only ever appended, it
            ' equals the new row's position plus one and becomes its Lin number.
            Dim Linea As Integer = detDevolucion.Rows.Count + 1
            Dim dRow As DataRow
            'Agregamos una nueva Fila
            dRow = detDevolucion.NewRow
            dRow("Lin") = Linea
            detDevolucion.Rows.Add(dRow)
            detDevolucion.Rows(Linea - 1)("CodProducto") = TextBox9.Tag
            detDevolucion.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detDevolucion.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detDevolucion.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(Linea - 1)("precioventaneto") = neto
            detDevolucion.Rows(Linea - 1)("precioventalista") = precioventalista
            detDevolucion.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detDevolucion.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detDevolucion.Rows(Linea - 1)("Iva") = iva
            detDevolucion.Rows(Linea - 1)("PorIva") = poriva
            detDevolucion.Rows(Linea - 1)("PorDesc") = descuento
            detDevolucion.Rows(Linea - 1)("Descuento") = descuentototal
            detDevolucion.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(Linea - 1)("Costopromedio") = TxtMoneda14.Text
            detDevolucion.Rows(Linea - 1)("Eliminado") = 0
            detDevolucion.Rows(Linea - 1)("Porcencomi") = funcion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detDevolucion.Rows(Linea - 1)("CodMoneda") = TextBox10.Tag

        End If

        ' Totals are recalculated after every add or overwrite.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Shows seven of detDevolucion's columns, in a fixed order. The existing styles are cleared
    ''' first, because the grid rejects a second style with the same MappingName.
    ''' </summary>
    Private Sub MakeDataStyle()

        'Definamos humildemente el estilo para nuestro grid 
        Dim tsDetalleVenta As New DataGridTableStyle

        tsDetalleVenta.MappingName = "detDevolucion"
        tsDetalleVenta.AlternatingBackColor = Color.LightGray
        tsDetalleVenta.AllowSorting = False     'Grid Venta

        Dim ltsColumna As DataGridTextBoxColumn
        ltsColumna = New DataGridTextBoxColumn
        ltsColumna.MappingName = "Lin"
        ltsColumna.HeaderText = "N°"
        ltsColumna.Width = 25
        tsDetalleVenta.GridColumnStyles.Add(ltsColumna)

        ltsColumna = New DataGridTextBoxColumn
        ltsColumna.MappingName = "Codigo"
        ltsColumna.HeaderText = "Producto"
        ltsColumna.Width = 150
        tsDetalleVenta.GridColumnStyles.Add(ltsColumna)

        ltsColumna = New DataGridTextBoxColumn
        ltsColumna.MappingName = "Descripcion"
        ltsColumna.HeaderText = ""
        ' The fixed columns take 25 + 150 + 5 * 100 = 675 pixels, and the description gets the
        ' rest of the form width minus 745. For example, a form width of 1000 gives it 255.
        ltsColumna.Width = Me.Width - 745
        tsDetalleVenta.GridColumnStyles.Add(ltsColumna)

        ltsColumna = New DataGridTextBoxColumn
        ltsColumna.MappingName = "Cantidad"
        ltsColumna.HeaderText = "Cantidad"
        ltsColumna.Width = 100
        ltsColumna.Alignment = HorizontalAlignment.Right
        tsDetalleVenta.GridColumnStyles.Add(ltsColumna)

        ltsColumna = New DataGridTextBoxColumn
        ltsColumna.MappingName = "Precioventabruto"
        ltsColumna.HeaderText = "Precio"
        ltsColumna.Width = 100
        ltsColumna.Alignment = HorizontalAlignment.Right
        tsDetalleVenta.GridColumnStyles.Add(ltsColumna)

        ltsColumna = New DataGridTextBoxColumn
        ltsColumna.MappingName = "Exenta"
        ltsColumna.HeaderText = "Exenta"
        ltsColumna.Width = 100
        ltsColumna.Alignment = HorizontalAlignment.Right
        tsDetalleVenta.GridColumnStyles.Add(ltsColumna)

        ltsColumna = New DataGridTextBoxColumn
        ltsColumna.MappingName = "Gravada"
        ltsColumna.HeaderText = "Gravada"
        ltsColumna.Width = 100
        ltsColumna.Alignment = HorizontalAlignment.Right
        tsDetalleVenta.GridColumnStyles.Add(ltsColumna)

        tsDetalleVenta.SelectionBackColor = Color.PaleGreen
        ' The grid is display-only. Lines are edited through the entry controls via CargarLinea.
        Me.dgDetalle.ReadOnly = True

        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(tsDetalleVenta)

    End Sub

    ''' <summary>
    ''' Gives a blank entry line with the cursor on the product code.
    ''' </summary>
    Public Sub agregarNuevoDetalle()

        LimpiarDetalle()
        TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Only the visible entry fields are emptied. The Tags and the IVA, coefficient, cost and
    ''' discount fields keep their values until the next row overwrites them.
    ''' </summary>
    Private Sub LimpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
    End Sub

    ''' <summary>
    ''' Precondition: the field Linea must lie between 1 and the row count. Setting EstadoDetalle to
    ''' 2 makes the next MakeDataSet overwrite this row instead of appending a new one.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Tag = detDevolucion.Rows(Linea - 1)("CodProducto")
        TextBox9.Text = detDevolucion.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detDevolucion.Rows(Linea - 1)("Descripcion")
        ' The String columns are implicitly converted to Decimal. Text that is not a valid number
        ' throws here.
        Dim cant As Decimal = detDevolucion.Rows(Linea - 1)("Cantidad")
        Dim preciobruto As Decimal = detDevolucion.Rows(Linea - 1)("Precioventabruto")
        Dim exenta As Decimal = detDevolucion.Rows(Linea - 1)("Exenta")
        Dim gravada As Decimal = detDevolucion.Rows(Linea - 1)("Gravada")
        TxtMoneda3.TextoSQL(cant)
        TxtMoneda4.TextoSQL(preciobruto)
        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)

        TextBox9.Focus()
        EstadoDetalle = 2

    End Sub


End Class
End Namespace

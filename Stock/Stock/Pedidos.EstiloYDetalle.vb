' Manages the detail lines of an order form: it builds the grid style, moves one line between the
' entry boxes and the grid, validates and adds lines, reloads a stored order's lines and computes
' the totals. The entry boxes act as shared state: both agregarDetalle and CargarDetalle fill them
' and then call MakeDataSet, after which the grid is rebound to dtDetalle. EstadoDetalle marks a
' fresh entry (0) or a line loaded from the grid (2). txtFocus carries command strings in its Text
' that tell its GotFocus handler whether to add a line, clear the entry, or keep what was typed.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms.PrintDialog
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel.ByteConverter
Imports CrystalDecisions.Crystalreports.Engine
Imports CrystalDecisions.Shared
Namespace Stock
Partial Public Class Pedidos

    Inherits System.Windows.Forms.Form

#Region "Detalle"

    ''' <summary>
    ''' Builds the only table style for dgDetalle, mapped to the table name "dtDetalle". A DataGrid
    ''' applies a style only when MappingName matches the bound table's name, so renaming the table
    ''' drops these columns. Sorting is off so grid rows keep the table's row order, which
    ''' CargarLinea relies on.
    ''' </summary>
    Private Sub MakeDataStyle()
        'Tabla


        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "dtDetalle"
        ts1.AlternatingBackColor = Color.LightGray
        ts1.AllowSorting = False

        'Columnas
        Dim cc2 As New DataGridTextBoxColumn
        cc2.MappingName = "Lin"
        cc2.HeaderText = "Nº"
        cc2.Width = 30
        ts1.GridColumnStyles.Add(cc2)

        cc2 = New DataGridTextBoxColumn
        cc2.MappingName = "Codigo"
        cc2.HeaderText = "Producto"
        cc2.Width = 100
        ts1.GridColumnStyles.Add(cc2)

        cc2 = New DataGridTextBoxColumn
        cc2.MappingName = "NumLista"
        cc2.HeaderText = "Lista Precio"
        cc2.Width = 50
        ts1.GridColumnStyles.Add(cc2)

        cc2 = New DataGridTextBoxColumn
        cc2.MappingName = "Descripcion"
        cc2.HeaderText = ""
        ' The description column takes the form's width minus 700; on a 1000-pixel form it gets
        ' 300, beside the nine fixed columns that add up to 640.
        cc2.Width = Width - 700
        ts1.GridColumnStyles.Add(cc2)

        cc2 = New DataGridTextBoxColumn
        cc2.MappingName = "Cantidad"
        cc2.HeaderText = "Cantidad"
        cc2.Width = 80
        cc2.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cc2)

        cc2 = New DataGridTextBoxColumn
        cc2.MappingName = "PorDesc"
        cc2.HeaderText = "Desc.(%)"
        cc2.Width = 70
        cc2.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cc2)

        cc2 = New DataGridTextBoxColumn
        cc2.MappingName = "Porcencomi"
        cc2.HeaderText = "Comis.(%)"
        cc2.Width = 70
        cc2.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cc2)

        cc2 = New DataGridTextBoxColumn
        cc2.MappingName = "Precioventabruto"
        cc2.HeaderText = "Precio"
        cc2.Width = 80
        cc2.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cc2)

        cc2 = New DataGridTextBoxColumn
        cc2.MappingName = "Exenta"
        cc2.HeaderText = "Exenta"
        cc2.Width = 80
        cc2.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cc2)

        cc2 = New DataGridTextBoxColumn
        cc2.MappingName = "Gravada"
        cc2.HeaderText = "Gravada"
        cc2.Width = 80
        cc2.Alignment = HorizontalAlignment.Right
        ts1.GridColumnStyles.Add(cc2)

        ts1.SelectionBackColor = Color.PaleGreen

        ' The grid is display only; lines are edited through the entry boxes and CargarLinea.
        dgDetalle.ReadOnly = True
        ' Clearing first lets this run on every refresh, because the styles collection rejects a
        ' second style with the same mapping name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(ts1)
    End Sub

    ''' <summary>
    ''' Resets the entry boxes for a new line. Clearing TextBox9.Tag drops the selected product key,
    ''' EstadoDetalle 0 marks new-entry mode, and TxtMoneda29 is made editable again because
    ''' CargarLinea may have locked it.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()

        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox5.Text = ""

        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""

        TextBox9.Tag = 0

        TxtMoneda29.Text = ""
        TxtMoneda30.Text = ""
        TxtMoneda31.Text = ""
        TxtMoneda35.Text = ""
        TextBox35.Text = ""

        TextBox36.Text = ""

        EstadoDetalle = 0

        TxtMoneda29.ReadOnly = False
    End Sub

    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies the grid's current row back into the entry boxes for editing. It uses CurrentRowIndex
    ''' directly as an index into dtDetalle.Rows, so it depends on grid order matching table order.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("codproducto")
        TextBox9.Text = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Codigo")
        TextBox10.Text = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Descripcion")

        TxtMoneda3.TextoSQL(CDec(dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Cantidad")))
        TxtMoneda29.TextoSQL(CDec(dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("DescuentoLinea")))
        TextBox5.Tag = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("codlista")
        TextBox5.Text = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("numlista")

        ' Looks up the product's state code, then that state's short code; only the code "NOR"
        ' leaves the line discount box (TxtMoneda29) editable.
        Dim estadoproducto As Long = Principal.funcion.Descripcion_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", TextBox9.Tag, Principal.EmpCodigo)
        If Principal.funcion.Descripcion_Tabla("NUMESTADOPRODUCTO", "ESTADOPRODUCTO", "CODESTADOPRODUCTO", estadoproducto, Principal.EmpCodigo) = "NOR" Then
            TxtMoneda29.ReadOnly = False
        Else : TxtMoneda29.ReadOnly = True
        End If

        TxtMoneda4.TextoSQL(CDec(dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Precioventabruto")))
        TxtMoneda5.TextoSQL(CDec(dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Exenta")))
        TxtMoneda6.TextoSQL(CDec(dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("Gravada")))

        codproductopromocion = dtDetalle.Rows(dgDetalle.CurrentRowIndex).Item("codproductopromocion")


        ' State 2 marks that the entry boxes now hold an existing line instead of a new one.
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Checks product, price list, quantity and price in that order; the first failure shows a
    ''' message, focuses the box and stops without adding anything. Setting txtFocus.Text to
    ''' "nolimpia" tells txtFocus_GotFocus to keep the typed values rather than clear them.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("Ingrese Producto")
            TextBox9.Focus()
            Exit Sub
        End If

        If TextBox5.Text = "" Then
            Mensaje("Tipo de Lista no Existe..")
            txtFocus.Text = "nolimpia"
            TextBox5.Text = ""
            TextBox5.Focus()
            Exit Sub
        End If

        ' Empty quantity or price boxes become 0 so the CDbl checks below reject them with a
        ' message instead of failing on an empty string.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0

        If CDbl(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese Cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDbl(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese Precio")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        MakeDataSet()

        dgDetalle.DataSource = dtDetalle

        ' With no rows the grid is unbound and unstyled; otherwise the style is rebuilt, the last
        ' row (the one just added) is selected and TextBox2 is locked once the order has lines.
        If dtDetalle.Rows.Count = 0 Then
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        Else
            MakeDataStyle()
            dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1
            TextBox2.ReadOnly = True
        End If

        limpiarDetalle()
    End Sub

    ''' <summary>
    ''' Reloads every line of the order whose number is in TextBox1 (Val gives 0 for non-numeric
    ''' text). Each database row is pushed through the entry boxes as if typed, then the same
    ''' MakeDataSet path used for manual entry runs.
    ''' </summary>
    Public Sub CargarDetalle()
        Try
            Dim dt As DataTable
            dt = sentPedidos.RecorrerDetalle(Val(TextBox1.Text))

            limpiarDetalle()
            ' Existing rows are removed first so a reload does not duplicate lines.
            dtDetalle.Rows.Clear()

            Dim cont As Integer
            Dim cantidad As Decimal
            Dim precio As Decimal
            For cont = 0 To dt.Rows.Count - 1
                TextBox9.Text = dt.Rows(cont).Item("CODIGOBARRA")
                TextBox10.Text = dt.Rows(cont).Item("DESPRODUCTO")
                TextBox5.Tag = dt.Rows(cont).Item("codlista")
                TextBox5.Text = dt.Rows(cont).Item("numlista")
                TxtMoneda3.TextoSQL(CDec(dt.Rows(cont).Item("CANTIDADPEDIDO")))
                cantidad = CDec(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(CDec(dt.Rows(cont).Item("PRECIOVENTABRUTO")))
                precio = CDec(TxtMoneda4.Text)
                ' A row with IVA above zero puts its whole amount in the taxed column, otherwise
                ' in the exempt one; 3 units at 1500 with IVA 10 give taxed 4500 and exempt 0.
                If dt.Rows(cont).Item("IVA") > 0 Then
                    TxtMoneda5.Text = 0
                    TxtMoneda6.TextoSQL(cantidad * precio)
                Else
                    TxtMoneda5.TextoSQL(cantidad * precio)
                    TxtMoneda6.Text = 0
                End If
                TextBox10.Tag = dt.Rows(cont).Item("CODMONEDA")
                TxtMoneda18.TextoSQL(CDec(dt.Rows(cont).Item("COSTOULTIMO")))
                TxtMoneda28.TextoSQL(CDec(dt.Rows(cont).Item("COSTOPROMEDIO")))
                TxtMoneda19.TextoSQL(CDec(dt.Rows(cont).Item("IVA")))
                TxtMoneda29.TextoSQL(CDec(dt.Rows(cont).Item("DESC")))
                TxtMoneda21.TextoSQL(CDec(dt.Rows(cont).Item("DESC")))
                TxtMoneda20.TextoSQL(CDec(dt.Rows(cont).Item("COHEFICIENTE")))
                TxtMoneda30.TextoSQL(CDec(dt.Rows(cont).Item("PORCENCOMI")))
                codproductopromocion = dt.Rows(cont).Item("CODPRODUCTOPROMOCION")

                ' The currency and exchange-rate routines run for each line before MakeDataSet,
                ' since they read the boxes just filled for that line.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                MakeDataSet()
                limpiarDetalle()
            Next

        Finally
            If dtDetalle.Rows.Count = 0 Then
                dgDetalle.DataSource = Nothing
                dgDetalle.TableStyles.Clear()
            Else
                MakeDataStyle()
                dgDetalle.DataSource = dtDetalle
                dgDetalle.CurrentRowIndex = dtDetalle.Rows.Count - 1
            End If
        End Try
    End Sub

    ''' <summary>
    ''' txtFocus acts as a command relay through its Text. "linea" is first changed to
    ''' "agregarNuevoDetalle()" and then a line is added; if validation fails, agregarDetalle
    ''' overwrites it with "nolimpia" and the entry is kept. Otherwise the second check below also
    ''' matches, so the entry is cleared and a product search may open.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()

            If TextBox9.ReadOnly = False Then
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                ' A nonzero key means a product was picked in the search; its key goes into Tag
                ' and its code into Text.
                If Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                End If
            End If

            TextBox9.Focus()
        End If
        ' After a failed add, focus just returns to the product box with the typed values intact.
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Sums every line's exempt, taxed, IVA, discount and quantity values and writes the totals to
    ''' the total boxes. descuentogra and descuentoexe split discounts by whether the line has IVA,
    ''' leaving out lines whose line discount is exactly 100.
    ''' </summary>
    Private Sub MakeTotales()
        descuentogra = 0
        descuentoexe = 0

        Dim Exenta As Decimal
        Dim Gravada As Decimal
        Dim Iva As Decimal
        Dim Total As Decimal
        Dim DecimalesMoneda As Decimal
        Dim TotalMonedaExtrangera As Decimal
        Dim Redondeo As Decimal

        Dim TotalGuaranies As Decimal
        Dim TotalAPagar As Decimal

        Dim TotalDescuento As Decimal
        Dim Verificar As Decimal
        Dim i As Integer
        Dim TotalIva As Decimal
        Dim c5, c6, c11, c12, c13 As Decimal

        Dim MonedaGs, TotalGsStr, TotalGsParaRedondeo, TotalGsStrTingo As String
        ' The counter runs from 1, so each row is read at i - 1.
        For i = 1 To dtDetalle.Rows.Count
            c5 = dtDetalle.Rows(i - 1).Item("Exenta")
            Exenta = Exenta + c5
            c6 = dtDetalle.Rows(i - 1).Item("Gravada")
            Gravada = Gravada + c6
            c13 = dtDetalle.Rows(i - 1).Item("Iva")
            Iva = Iva + c13
            If CDec(dtDetalle.Rows(i - 1).Item("Iva")) > 0 And CDec(dtDetalle.Rows(i - 1).Item("Descuentolinea")) <> 100 Then
                descuentogra = descuentogra + CDec(dtDetalle.Rows(i - 1).Item("Descuento"))
            End If

            If CDec(dtDetalle.Rows(i - 1).Item("Iva")) = 0 And CDec(dtDetalle.Rows(i - 1).Item("Descuentolinea")) <> 100 Then
                descuentoexe = descuentoexe + CDec(dtDetalle.Rows(i - 1).Item("Descuento"))
            End If

            c11 = dtDetalle.Rows(i - 1).Item("Descuento")
            TotalDescuento = TotalDescuento + c11
            c12 = dtDetalle.Rows(i - 1).Item("cantidad")
            Verificar = Verificar + c12
            Total = 0
        Next i
        TxtMoneda7.TextoSQL(Exenta)
        TxtMoneda8.TextoSQL(Gravada)
        TxtMoneda26.TextoSQL(Verificar)
        Redondeo = 0
        TotalDescuento = CDec(Principal.funcion.Ajuste(TotalDescuento, canDecimales))
        TxtMoneda10.TextoSQL(TotalDescuento)
        Total = 0
        Total = Exenta + Gravada
        TxtMoneda9.TextoSQL(Total)

        Dim d As String
        ' When TextBox11 is 0 the IVA is added to the amount to pay; otherwise TotalIva stays 0,
        ' while Iva is still rounded and used below to get the net taxed amount.
        If TextBox11.Text = 0 Then
            Iva = Principal.funcion.Ajuste(Iva, canDecimales)
            TotalIva = Iva
        Else
            Iva = Principal.funcion.Ajuste(Iva, canDecimales)
            TotalIva = 0
        End If

        TxtMoneda11.TextoSQL(TotalIva)
        ' The Tag keeps the IVA as a string with dots removed and the decimal comma turned into a
        ' dot, so "1.234,5" becomes "1234.5".
        d = Iva
        d = d.Replace(".", "")
        d = d.Replace(",", ".")
        TxtMoneda11.Tag = d

        ' The taxed total minus IVA gives the net taxed amount; 11000 taxed with 1000 IVA gives
        ' 10000, stored in TxtMoneda8.Tag in the same dotted form.
        TotalGuaranies = CDec(TxtMoneda8.Text) - Iva


        Dim c As String
        c = TotalGuaranies
        c = Principal.funcion.Ajuste(c, canDecimales)
        c = c.Replace(".", "")
        c = c.Replace(",", ".")
        TxtMoneda8.Tag = c

        TotalMonedaExtrangera = CDec(TxtMoneda7.Text)

        Dim cadena As String
        cadena = TotalMonedaExtrangera
        cadena = Math.Round(CDec(cadena), canDecimales)
        cadena = cadena.Replace(".", "")
        cadena = cadena.Replace(",", ".")
        TxtMoneda7.Tag = cadena

        ' Amount to pay is exempt plus taxed plus the IVA that applies, less discounts; 5000 +
        ' 11000 + 0 - 500 gives 15500.
        TotalAPagar = (Exenta + Gravada + TotalIva) - TotalDescuento
        TxtMoneda12.TextoSQL(TotalAPagar)

    End Sub

    Private Sub Pedidos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 anywhere on the form opens the active-product search through Buscar_TablaF9.
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "", 0)
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub Label29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label29.Click

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        ' The arrow keys move between the product, price-list and quantity boxes.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Filters keys typed in the price-list box. Characters outside the allowed set are turned into
    ''' 0 and swallowed. Enter moves to the quantity box, and "*" opens a price-list search.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        Dim Caracteres As Object
        Caracteres = "abcdefghijklmnñopqrstuvwxyz" & "ABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/&#@0123456789" & Chr(8) & Chr(13) & " *"

        If InStr(Caracteres, Chr(KeyAscii)) = 0 Then KeyAscii = 0

        If KeyAscii = 13 Then TxtMoneda3.Focus()

        If KeyAscii = Asc("*") And Not TextBox5.ReadOnly Then
            ' The search lists only price lists linked to the seller whose key is in TextBox7.Tag,
            ' for the current company; e.Handled keeps the "*" from being typed into the box.
            Buscar_Tabla("TIPOLISTA TL INNER JOIN VENDEDORLISTAPRECIO VL ON TL.CODLISTA = VL.CODLISTA", "TL.DESLISTA", "TL.CODLISTA", "TL.NUMLISTA", "Buscar Lista de Precios", " VL.CODVENDEDOR = " & TextBox7.Tag & " AND TL.CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                TextBox5.Tag = Val(Campo_clave_tablas)
                TextBox5.Text = Campo_numero_tablas
            End If
            e.Handled = True
        End If

        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
End Class
End Namespace

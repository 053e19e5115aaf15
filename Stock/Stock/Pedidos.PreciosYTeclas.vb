' Suggests a unit price for an order line and supports the order form's header editing.
' SugerirPrecio loads a product's price rows into the shared detPrecio table, picks one row
' through successively looser matches and converts its price with the rates in TxtMoneda24 and
' TxtMoneda1. descuentaPrecioNeto rewrites each detail row's net price from its gross price, the
' porcen discount and, when TextBox11 holds 1 and the row has tax, the tax removed. Both round to
' canDecimales. The key handlers move focus through a fixed order of header fields with Up and
' Down, drop characters missing from Principal.StringCadena, and let '*' open a lookup whose key,
' number and description come back through the Campo_*_tablas values.
Imports Stock.clases
Imports Stock.Funcion
Imports CrystalDecisions.CrystalReports.Engine
Imports system.data.sqlclient
Imports crystaldecisions.shared
Namespace Stock
Partial Public Class Pedidos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the suggested price for the product, or 0 when Producto_Precio returns no rows. It
    ''' also leaves the chosen price text in txtPrecio and replaces the form-level detPrecio table,
    ''' so callers reading either afterwards see this call's data.
    ''' </summary>
    Public Function SugerirPrecio(ByVal CodProducto As Long, ByVal CodSucursal As long, ByVal CODIGO_LISTA As Long) As Decimal
    Dim fila As Integer
    Dim pr, p, c, pv As decimal
    Dim codmoneda As long
    Dim ds As DataSet
    ds = sentPedidos.Producto_Precio(CodProducto, Principal.EmpCodigo, CodSucursal)
    ' Only the DataSet table named "Table" is used; every later lookup reads detPrecio rows by
    ' column name.
    detPrecio = ds.Tables("Table")
    ' pv keeps 0 only if no row is ever visited, because pass 9 accepts every row.
    pv = 0
    Dim bucle As Integer = 1
    ' Up to nine passes run, each with a looser match than the last: 1 is branch CodSucursal plus
    ' list, 2 is branch TextBox35.Tag plus list, 3 is currency TextBox6.Tag plus list, 4 is list
    ' only, 5 is currency TextBox6.Tag, 6 is currency TextBox15.Tag, 7 is currency TextBox16.Tag,
    ' 8 is list Val(TextBox11.Text), and 9 takes any row. A match on passes 1-8 ends the
    ' search.
    Do While bucle <= 9
        ' Rows are scanned in the order the table returns them, so on passes 1-8 the first
        ' qualifying row wins.
        For fila = 0 To detPrecio.Rows.Count - 1
            codmoneda = detPrecio.Rows(fila).Item("CODMONEDA")
            ' Both calls receive the current row's currency before the match test, so whatever
            ' they prepare matches the row being examined when a match is found.
            DecimalPrecio(codmoneda)
            CotizacionMonedaPrecio(codmoneda)
            ' A row's promotion price applies when Fecha1's text falls between VIGENCIADESDE and
            ' VIGENCIAHASTA inclusive; otherwise its regular sale price is used. The comparison is
            ' between the text box string and the column values, resolved at run time.
            If Fecha1.Text >= detPrecio.Rows(fila).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(fila).Item("VIGENCIAHASTA") Then
                txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOPROMOCION")
            Else
                txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
            End If
            txtPrecio.TextoSQL(txtPrecio.Text)
            p = CDec(txtPrecio.Text)
            Select Case bucle
                Case Is = 1
                    If detPrecio.Rows(fila).Item("CODSUCURSAL") = CodSucursal And detPrecio.Rows(fila).Item("CODLISTA") = CODIGO_LISTA Then
                        If Fecha1.Text >= detPrecio.Rows(fila).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(fila).Item("VIGENCIAHASTA") Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOPROMOCION")
                        Else
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                        End If
                        ' The price is converted as price * TxtMoneda24 / TxtMoneda1, rounded to
                        ' canDecimales. For example, 100 with rates 2 and 4 and two decimals gives
                        ' 50.00. A zero in TxtMoneda1 would make this division fail.
                        pr = CDec(TxtMoneda1.Text)
                        c = CDec(TxtMoneda24.Text)
                        txtPrecio.Text = Math.Round(((CDec(txtPrecio.Text) * c) / pr), canDecimales)
                        pv = CDec(txtPrecio.Text)
                        ' Setting bucle to 9 lets the increment after the For loop raise it to 10,
                        ' which ends the Do loop, so no looser pass runs once a row has matched.
                        bucle = 9 'sale del do
                        Exit for ' sale del for
                    End If
                Case Is = 2
                    If detPrecio.Rows(fila).Item("CODSUCURSAL") = TextBox35.Tag And detPrecio.Rows(fila).Item("codlista") = CODIGO_LISTA Then
                        If Fecha1.Text >= detPrecio.Rows(fila).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(fila).Item("VIGENCIAHASTA") Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOPROMOCION")
                        Else
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                        End If
                        ' Pass 2 is the same as pass 1, except that the branch to match comes from
                        ' TextBox35.Tag rather than the CodSucursal argument.
                        txtPrecio.TextoSQL(txtPrecio.Text)
                        pr = CDec(TxtMoneda1.Text)
                        c = CDec(TxtMoneda24.Text)
                        txtPrecio.Text = Math.Round(((CDec(txtPrecio.Text) * c) / pr), canDecimales)
                        pv = CDec(txtPrecio.Text)
                        bucle = 9 'sale del do
                        Exit for ' sale del for
                    End If
                Case Is = 3
                    ' This pass, like pass 5, matches on the currency held in TextBox6.Tag and
                    ' returns the row's price without the rate conversion the other passes apply.
                    If detPrecio.Rows(fila).Item("CODMONEDA") = TextBox6.Tag And detPrecio.Rows(fila).Item("codlista") = CODIGO_LISTA Then
                        If Fecha1.Text >= detPrecio.Rows(fila).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(fila).Item("VIGENCIAHASTA") Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOPROMOCION")
                        Else
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                        End If
                        txtPrecio.TextoSQL(txtPrecio.Text)
                        pv = CDec(txtPrecio.Text)
                        bucle = 9 'sale del do
                        Exit for ' sale del for
                    End If
                Case Is = 4
                    ' Any branch and currency qualify here as long as the list matches
                    ' CODIGO_LISTA; the price is then converted with the form's rates.
                    If detPrecio.Rows(fila).Item("codlista") = CODIGO_LISTA Then
                        If Fecha1.Text >= detPrecio.Rows(fila).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(fila).Item("VIGENCIAHASTA") Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOPROMOCION")
                        Else
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                        End If
                        txtPrecio.TextoSQL(txtPrecio.Text)
                        pr = CDec(TxtMoneda1.Text)
                        c = CDec(TxtMoneda24.Text)
                        txtPrecio.Text = Math.Round(((CDec(txtPrecio.Text) * c) / pr), canDecimales)
                        pv = CDec(txtPrecio.Text)
                        bucle = 9 'sale del do
                        Exit for ' sale del for
                    End If
                Case Is = 5
                    If detPrecio.Rows(fila).Item("CODMONEDA") = TextBox6.Tag Then
                        If Fecha1.Text >= detPrecio.Rows(fila).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(fila).Item("VIGENCIAHASTA") Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOPROMOCION")
                        Else
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                        End If
                        txtPrecio.TextoSQL(txtPrecio.Text)
                        pv = CDec(txtPrecio.Text)
                        bucle = 9 'sale del do
                        Exit for ' sale del for
                    End If
                Case Is = 6
                    ' Passes 6 and 7 match on the currency in TextBox15.Tag and then
                    ' TextBox16.Tag, with no list condition, and both convert the price.
                    If detPrecio.Rows(fila).Item("CODMONEDA") = TextBox15.Tag Then
                        If Fecha1.Text >= detPrecio.Rows(fila).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(fila).Item("VIGENCIAHASTA") Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOPROMOCION")
                        Else
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                        End If
                        pr = CDec(TxtMoneda1.Text)
                        c = CDec(TxtMoneda24.Text)
                        txtPrecio.Text = Math.Round(((CDec(txtPrecio.Text) * c) / pr), canDecimales)
                        pv = CDec(txtPrecio.Text)
                        bucle = 9 'sale del do
                        Exit for ' sale del for
                    End If
                Case Is = 7
                    If detPrecio.Rows(fila).Item("CODMONEDA") = TextBox16.Tag Then
                        If Fecha1.Text >= detPrecio.Rows(fila).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(fila).Item("VIGENCIAHASTA") Then
                            Me.txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOPROMOCION")
                        Else
                            Me.txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                        End If
                        pr = CDec(TxtMoneda1.Text)
                        c = CDec(TxtMoneda24.Text)
                        txtPrecio.Text = Math.Round(((CDec(txtPrecio.Text) * c) / pr), canDecimales)
                        pv = CDec(txtPrecio.Text)
                        bucle = 9 'sale del do
                        Exit for ' sale del for
                    End If
                Case Is = 8
                    ' The list code is read from TextBox11's text with Val, so empty or
                    ' non-numeric text becomes 0 and only rows with CODLISTA 0 can match.
                    If detPrecio.Rows(fila).Item("CODLISTA") = Val(TextBox11.Text) Then
                        If Fecha1.Text >= detPrecio.Rows(fila).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(fila).Item("VIGENCIAHASTA") Then
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOPROMOCION")
                        Else
                            txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                        End If
                        pr = CDec(TxtMoneda1.Text)
                        c = CDec(TxtMoneda24.Text)
                        txtPrecio.Text = Math.Round(((CDec(txtPrecio.Text) * c) / pr), canDecimales)
                        pv = CDec(txtPrecio.Text)
                        bucle = 9 'sale del do
                        Exit For
                    End If
                ' The final pass neither exits nor stops at the first row: every row overwrites
                ' txtPrecio and pv, so the last row in the table decides the result.
                Case Else
                    If Fecha1.Text >= detPrecio.Rows(fila).Item("VIGENCIADESDE") And Fecha1.Text <= detPrecio.Rows(fila).Item("VIGENCIAHASTA") Then
                        txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOPROMOCION")
                    Else
                        txtPrecio.Text = detPrecio.Rows(fila).Item("PRECIOVENTA")
                    End If
                    pr = CDec(TxtMoneda1.Text)
                    c = CDec(TxtMoneda24.Text)
                    txtPrecio.Text = Math.Round(((CDec(txtPrecio.Text) * c) / pr), canDecimales)
                    pv = CDec(txtPrecio.Text)
            End Select
        Next
        ' After a pass with no match, the next, looser pass starts over from the first row.
        bucle = bucle + 1
    Loop
    Return pv
End Function
    ''' <summary>
    ''' Scrolling the detail grid moves focus away from it: to TxtMoneda3 while saving is possible,
    ''' otherwise to the cmdNuevo button.
    ''' </summary>
    Private Sub dgDetalle_Scroll(sender As Object, e As EventArgs) Handles dgDetalle.Scroll
        If cmdGrabar.Enabled Then
            TxtMoneda3.Focus()
            Exit Sub
        End If
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Recomputes precioventaneto for every detail row from precioventabruto in place. An empty
    ''' dtDetalle is left untouched.
    ''' </summary>
    Private Sub descuentaPrecioNeto()
            ' porcenComision is cleared before the loop, so the commission step below subtracts 0
            ' on every row of this call.
            porcenComision = 0
            If dtDetalle.Rows.Count > 0 Then
                Dim i As Integer
                Dim resta As Decimal
                Dim pi, cant, viva, precneto As Decimal
                Dim codproducto As Long
                Dim codiva As Long
                For i = 0 To dtDetalle.Rows.Count - 1
                    codproducto = dtDetalle.Rows(i).Item("codproducto")
                    codiva = Principal.funcion.Validar_Tabla("CODESTADOPRODUCTO", "PRODUCTOS", "CODPRODUCTO", codproducto, Principal.EmpCodigo)
                    cant = dtDetalle.Rows(i).Item("cantidad")
                    pi = dtDetalle.Rows(i).Item("precioventabruto")
                    ' The discount porcen is a percentage of the gross price, rounded before
                    ' subtracting. For example, a gross price of 121 with porcen 10 gives 12.1,
                    ' leaving a net price of 108.9.
                    resta = (pi * porcen) / 100
                    resta = Math.Round(resta, canDecimales)
                    dtDetalle.Rows(i).Item("precioventaneto") = dtDetalle.Rows(i).Item("precioventabruto") - resta
                    precneto = dtDetalle.Rows(i).Item("precioventaneto")
                    ' Tax is removed only for rows with a positive iva, and only when TextBox11
                    ' holds 1, which is the same list field that SugerirPrecio's pass 8 reads.
                    If dtDetalle.Rows(i).Item("iva") > 0 Then
                        If TextBox11.Text = 1 Then
                            precneto = dtDetalle.Rows(i).Item("precioventaneto")
                            viva = dtDetalle.Rows(i).Item("poriva")
                            ' The net price is divided by (100 + poriva) / 100. For example, 108.9
                            ' with poriva 21 becomes 108.9 / 1.21 = 90.
                            precneto = Math.Round((precneto / ((100 + viva) / 100)), canDecimales)
                            dtDetalle.Rows(i).Item("precioventaneto") = precneto
                        End If
                    End If
                    ' The commission comes off the net price after discount and tax removal, and
                    ' the result is written back to the row.
                    resta = (precneto * porcenComision) / 100
                    resta = Math.Round(resta, canDecimales)
                    precneto = precneto - resta
                    dtDetalle.Rows(i).Item("precioventaneto") = precneto
                Next
            End If
        End Sub

    Private Sub cmdModificar_Click(sender As Object, e As EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' The Up and Down handlers link the header fields into one order: TxtMoneda30, TextBox17,
    ''' TextBox3, TextBox4, Fecha1, TextBox7, TextBox2, TextBox9, TextBox5, then TxtMoneda3,
    ''' TxtMoneda29 and back to TxtMoneda30. Other keys pass through unchanged.
    ''' </summary>
    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda30.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
                Exit Sub
            Case Keys.Down
                TextBox4.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                Exit Sub
            Case Keys.Down
                Fecha1.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(sender As Object, e As KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                Exit Sub
            Case Keys.Down
                TextBox7.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                Exit Sub
            Case Keys.Down
                TextBox2.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                Exit Sub
            Case Keys.Down
                TextBox9.Focus()
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' TextBox24, TextBox18 and TextBox6 form a side chain (TextBox24 down to TextBox18, then
    ''' TextBox6, then TextBox9). Going down from TextBox2 skips them, but pressing Up from TextBox9
    ''' returns through TextBox6.
    ''' </summary>
    Private Sub TextBox24_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox24.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                Exit Sub
            Case Keys.Down
                TextBox18.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                Exit Sub
            Case Keys.Down
                TextBox6.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
                Exit Sub
            Case Keys.Down
                TextBox9.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                Exit Sub
            Case Keys.Down
                TextBox5.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub txtmoneda3_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                Exit Sub
            Case Keys.Down
                TxtMoneda29.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub TxtMoneda29_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda29.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
                Exit Sub
            Case Keys.Down
                TxtMoneda30.Focus()
                Exit Sub
        End Select
    End Sub

    Private Sub TxtMoneda30_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtMoneda30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda29.Focus()
                Exit Sub
            Case Keys.Down
                TextBox17.Focus()
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Only characters found in Principal.StringCadena reach the box. Enter moves on to TextBox3,
    ''' and '*' opens the branch lookup in place of typing.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim keyChar As Short = Asc(e.KeyChar)
        ' A character missing from the allowed set is marked as 0 so the last line of the handler
        ' swallows it. Enter and '*' act only if the allowed set contains them.
        If InStr(Principal.StringCadena, Chr(keyChar)) = 0 Then
            keyChar = 0
        Else
            If keyChar = 13 Then
                TextBox3.Focus()
            End If
            If keyChar = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                ' A zero key from the lookup means nothing was chosen, so the field, its Tag and
                ' the label are cleared instead of keeping an old selection.
                If Campo_clave_tablas = 0 Then
                    TextBox17.Tag = 0
                    TextBox17.Text = ""
                    Label31.Text = ""
                Else
                    ' The branch key is kept in Tag and the visible number in Text, so code
                    ' reading the branch should use Tag, as SugerirPrecio does with TextBox35.Tag.
                    TextBox17.Tag = Campo_clave_tablas
                    TextBox17.Text = Campo_numero_tablas
                    Label31.Text = Campo_descripcion_tablas
                End If
                ' Marking the key handled stops the '*' from also being typed into the box.
                e.Handled = True
            End If
        End If
        If keyChar = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyChar As Short = Asc(e.KeyChar)
        If InStr(Principal.StringCadena, Chr(keyChar)) = 0 Then
            keyChar = 0
        Else
            If keyChar = 13 Then
                TextBox7.Focus()
            End If
            ' The voucher-type lookup opens only when TextBox3 is editable. Otherwise the
            ' keystroke is left to the read-only box. Enter moves on to TextBox7, skipping
            ' TextBox4.
            If keyChar = 42 And TextBox3.ReadOnly = False Then
                Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas = 0 Then
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                Else
                    ' The lookup result is stored the same way as the branch field: key in Tag,
                    ' number in Text and description in Label20.
                    TextBox3.Tag = Campo_clave_tablas
                    TextBox3.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                e.Handled = True
            End If
        End If
        If keyChar = 0 Then e.Handled = True
    End Sub

End Class
End Namespace

' Detail-line handling for the Ventas sale form. agregarDetalle checks the code, quantity and
' price boxes, then runs MakeDataSet. MakeDataSet works out discount, exempt or taxed amount, VAT
' and costs, writes one row of the detVentas table and calls MakeTotales. The new row is appended,
' unless CargarLinea earlier loaded a row and set EstadoDetalle to 2, in which case that row is
' overwritten. The text of txtFocus works as a command that its GotFocus handler carries out.
' MoverLinea frames a control with six line controls, and FilterString is a standalone character
' filter.
Namespace stock
Partial Public Class Ventas

    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds one detVentas row from the entry boxes. The implicit Decimal conversions need numeric
    ''' text in every box read here; agregarDetalle only turns empty TxtMoneda3 and TxtMoneda4 into
    ''' 0. PrecioBruto holds TxtMoneda3, which is stored as Cantidad, and PrecioBrutoL holds
    ''' TxtMoneda4, stored as precioventabruto, so their product is the line total.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim PrecioBruto As Decimal = TxtMoneda3.Text
        Dim Cantidad As Decimal = TxtMoneda4.Text
        Dim PrecioBrutoL As Decimal = TxtMoneda4.Text
        Dim ExentaL As Decimal
        Dim Exenta As Decimal = TxtMoneda6.Text
        Dim Gravada As Decimal
        Dim PrecioNetoL As Decimal
        Dim ultimoCostoL As Decimal = TxtMoneda18.Text
        Dim ultimoCostoG As Decimal = TxtMoneda27.Text
        Dim tempDes1 As Decimal = TxtMoneda19.Text
        Dim tempDes2 As Decimal = TxtMoneda20.Text
        Dim tempDesT As Decimal
        Dim tempPor1 As Decimal = TxtMoneda17.Text
        Dim tempPor2 As Decimal = TxtMoneda21.Text
        Dim tempPorT As Decimal
        Dim tempPor1C As Decimal = PORIVA
        Dim tempPor2C As Decimal = COIVA
        Dim tempPorTC As Decimal
        Dim Desc As Decimal
        Dim DescuentoTotal As Decimal
        Dim Iva As Decimal
        ' With CALCIVA = 1 the VAT rate and divisor come from PORIVA and COIVA; otherwise they
        ' come from TxtMoneda19 and TxtMoneda20.
        If CALCIVA = 1 Then
            tempPorTC = tempPor2C
            tempPorT = tempPor1C
        Else
            tempPorTC = tempDes2
            tempPorT = tempDes1
        End If

        ' CALCDESC picks the discount percentage from TxtMoneda17 (when 1) or TxtMoneda21.
        If CALCDESC = 1 Then
            tempDesT = tempPor1
        Else
            tempDesT = tempPor2
        End If

        ' Desc is the per-unit discount and DescuentoTotal the discount on the whole line. For
        ' example, TxtMoneda3 = 3, price 1000 and 10 percent give Desc = 100 and DescuentoTotal =
        ' 300.
        Desc = (PrecioBrutoL * tempDesT) / 100
        Desc = Math.Round(Desc, candecimales)
        DescuentoTotal = (((PrecioBruto * PrecioBrutoL) * tempDesT) / 100)
        DescuentoTotal = Math.Round(DescuentoTotal, candecimales)

        If TxtMoneda6.Text = 0 Then
            ExentaL = PrecioBruto * PrecioBrutoL
            Gravada = 0
            Iva = 0
        Else
            ExentaL = 0
            Gravada = PrecioBruto * PrecioBrutoL
            ' PrecioNetoL is a fresh local and is always 0 here, so the net price is always the
            ' price less the unit discount, divided by tempPorTC. With price 1000, Desc 100,
            ' divisor 1.1, rate 10, TxtMoneda3 = 3 and two decimals, the net price is 818.18 and
            ' Iva = 3 × 818.18 × 10 / 100 = 245.454, which rounds to 245.45.
            If PrecioNetoL = 0 Then PrecioNetoL = PrecioBrutoL - Desc
            PrecioNetoL = Math.Round((PrecioNetoL / tempPorTC), candecimales)
            Iva = ((PrecioBruto * PrecioNetoL) * tempPorT) / 100
            Iva = Math.Round(Iva, candecimales)
        End If
        ' When the two Tag values differ, both costs are rescaled by TxtMoneda15 / TxtMoneda1. For
        ' example, a cost of 50 with 7000 and 1 becomes 350000. A zero in TxtMoneda1 makes the
        ' Decimal division throw.
        If TextBox10.Tag <> TextBox6.Tag Then
            ultimoCostoL = ultimoCostoL * TxtMoneda15.Text / TxtMoneda1.Text
            ultimoCostoL = Math.Round(ultimoCostoL, candecimales)
            ultimoCostoG = ultimoCostoG * TxtMoneda15.Text / TxtMoneda1.Text
            ultimoCostoG = Math.Round(ultimoCostoG, candecimales)
        End If

        ' detVentas is added to myDataSet only the first time, because adding the same table twice
        ' throws.
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If

        ' Each value passes through TxtMonedaTemp and the resulting Text is copied back into its
        ' box, so the row below stores the boxes' text rather than the raw decimals.
        TxtMonedaTemp.TextoText(ultimoCostoL)
        TxtMoneda18.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoText(ultimoCostoG)
        TxtMoneda27.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoText(PrecioBruto)
        TxtMoneda3.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoText(PrecioBrutoL)
        TxtMoneda4.Text = TxtMonedaTemp.Text

        TxtMonedaTemp2.TextoText(PrecioNetoL)
        TxtMonedaTemp3.TextoText(precioventalista)

        TxtMonedaTemp.TextoSQL(ExentaL)
        TxtMoneda5.Text = TxtMonedaTemp.Text

        TxtMonedaTemp.TextoSQL(Gravada)
        TxtMoneda6.Text = TxtMonedaTemp.Text

        ' The VAT text is left in TxtMonedaTemp and read from there by the Iva column writes, so
        ' TxtMonedaTemp must not be reused before them.
        TxtMonedaTemp.TextoSQL(Iva)


        ' Linea is 1-based, so row Linea - 1 is the one CargarLinea loaded. After the update the
        ' grid selects that row, and Linea and EstadoDetalle are reset so the next entry appends.
        If EstadoDetalle = 2 Then ' Actualizar linea en el detalle
            detVentas.Rows(Me.Linea - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(Me.Linea - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(Me.Linea - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(Me.Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(Me.Linea - 1)("precioventaneto") = TxtMonedaTemp2.Text
            detVentas.Rows(Me.Linea - 1)("precioventalista") = TxtMonedaTemp3.Text
            detVentas.Rows(Me.Linea - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(Me.Linea - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(Me.Linea - 1)("Iva") = TxtMonedaTemp.Text
            detVentas.Rows(Me.Linea - 1)("PorIva") = tempPorT
            detVentas.Rows(Me.Linea - 1)("PorDesc") = tempDesT
            detVentas.Rows(Me.Linea - 1)("Descuento") = DescuentoTotal
            detVentas.Rows(Me.Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(Me.Linea - 1)("Costopromedio") = TxtMoneda27.Text
            detVentas.Rows(Me.Linea - 1)("Eliminado") = 0
            ' Each of these three columns comes from a separate sentFuncion.Validar_Tabla call,
            ' using the code in TextBox9 and EmpCodigo.
            detVentas.Rows(Me.Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(Me.Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(Me.Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            Dim dgc As New DataGridCell(Me.Linea - 1, 0)
            dgDetalle.CurrentCell = dgc
            dgDetalle.Select(Me.Linea - 1)
            Me.Linea = 0
            EstadoDetalle = 0
        Else ' agregar linea al detalle
            Dim ultLin As Integer
            Dim drDetalle As DataRow
            ' Lin numbers rows 1..n from the current count. The columns are then set by index
            ' ultLin - 1, which relies on Rows.Add putting the new row last.
            ultLin = detVentas.Rows.Count + 1
            drDetalle = detVentas.NewRow
            drDetalle("Lin") = ultLin
            detVentas.Rows.Add(drDetalle)
            detVentas.Rows(ultLin - 1)("Codigo") = TextBox9.Text
            detVentas.Rows(ultLin - 1)("Descripcion") = TextBox10.Text
            detVentas.Rows(ultLin - 1)("Cantidad") = TxtMoneda3.Text
            detVentas.Rows(ultLin - 1)("precioventabruto") = TxtMoneda4.Text
            detVentas.Rows(ultLin - 1)("precioventaneto") = TxtMonedaTemp2.Text
            detVentas.Rows(ultLin - 1)("precioventalista") = TxtMonedaTemp3.Text
            detVentas.Rows(ultLin - 1)("Exenta") = TxtMoneda5.Text
            detVentas.Rows(ultLin - 1)("Gravada") = TxtMoneda6.Text
            detVentas.Rows(ultLin - 1)("Iva") = TxtMonedaTemp.Text
            detVentas.Rows(ultLin - 1)("PorIva") = tempPorT
            detVentas.Rows(ultLin - 1)("PorDesc") = tempDesT
            detVentas.Rows(ultLin - 1)("Descuento") = DescuentoTotal
            detVentas.Rows(ultLin - 1)("UltimoCosto") = TxtMoneda18.Text
            detVentas.Rows(ultLin - 1)("Costopromedio") = TxtMoneda27.Text
            detVentas.Rows(ultLin - 1)("Eliminado") = 0
            detVentas.Rows(ultLin - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(ultLin - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
            detVentas.Rows(ultLin - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo)
        End If

        MakeTotales()

    End Sub
    ''' <summary>
    ''' The grid shows only Lin, code, description, quantity, price, exempt and taxed; the other
    ''' detVentas columns stay hidden. Clearing TableStyles first matters because this runs on every
    ''' added line, and the collection rejects a second style with the same MappingName.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim cts As New DataGridTableStyle
        cts.MappingName = "detVentas"
        cts.AlternatingBackColor = Color.LightGray

        Dim tc As New DataGridTextBoxColumn
        tc.MappingName = "Lin"
        tc.HeaderText = "Lin"
        tc.Width = 40
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Codigo"
        tc.HeaderText = "Codigo"
        tc.Width = 110
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Descripcion"
        tc.HeaderText = "Descripción"
        tc.Width = 200
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Cantidad"
        tc.HeaderText = "Cantidad"
        tc.Width = 64
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Precioventabruto"
        tc.HeaderText = "Precio"
        tc.Width = 70
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Exenta"
        tc.HeaderText = "Exenta"
        tc.Width = 50
        cts.GridColumnStyles.Add(tc)

        tc = New DataGridTextBoxColumn
        tc.MappingName = "Gravada"
        tc.HeaderText = "Gravada"
        tc.Width = 70
        cts.GridColumnStyles.Add(tc)

        cts.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True

        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(cts)

    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Loads row Linea - 1 into the entry boxes, so Linea must already hold a 1-based row number.
    ''' EstadoDetalle = 2 makes the next MakeDataSet overwrite this row instead of appending.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detVentas.Rows(Me.Linea - 1)("Codigo")
        TextBox10.Text = detVentas.Rows(Me.Linea - 1)("Descripcion")
        TxtMoneda3.Text = detVentas.Rows(Me.Linea - 1)("Cantidad")
        TxtMoneda4.Text = detVentas.Rows(Me.Linea - 1)("Precioventabruto")
        TxtMoneda5.Text = detVentas.Rows(Me.Linea - 1)("Exenta")
        TxtMoneda6.Text = detVentas.Rows(Me.Linea - 1)("Gravada")
        MakeTotales()

        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' If any check fails, the method exits before anything is written. A quantity or price of 0
    ''' also sets txtFocus to "nolimpia", so the GotFocus handler keeps the typed values instead of
    ''' clearing them.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text.Length = 0 Then
            Mensaje("Debe cargar un Producto")
            TextBox9.Focus()
            Exit Sub
        Else
            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
            If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
            If TxtMoneda3.Text = 0 Then
                Mensaje("Ingrese la cantidad")
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
                Exit Sub

            End If
            If TxtMoneda4.Text = 0 Then
                Mensaje("Ingrese el Precio de venta")
                txtFocus.Text = "nolimpia"
                TxtMoneda4.Focus()
                Exit Sub

            End If
            MakeDataSet()
            MakeDataStyle()
            dgDetalle.DataSource = myDataSet.tables("detVentas")
            If detVentas.Rows.Count > 0 Then
                GroupBox7.Enabled = False
            End If
            ' This runs after updates too, so the current cell always ends on the last row,
            ' replacing the selection MakeDataSet made for an edited row.
            ultimafila = detVentas.Rows.Count - 1
            Dim dgc As New DataGridCell(ultimafila, 0)
            dgDetalle.CurrentCell = dgc
        End If

    End Sub

    ''' <summary>
    ''' Keeps, in order, each character of text that occurs in ValidChars, using 1-based Mid and
    ''' InStr. For example, "12-3a" with "0123456789" gives "123". If text is empty or nothing
    ''' matches, res is never assigned and Nothing is returned.
    ''' </summary>
    Public Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        '      Remove invalid characters from text
        Dim res As String
        Dim idx As Integer
        For idx = 1 To Len(text)
            If InStr(ValidChars, Mid(text, idx, 1)) Then
                res = res & Mid(text, idx, 1)
            End If
        Next
        Return res
    End Function

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' txtFocus.Text selects the action. For "linea", the text becomes "agregarNuevoDetalle()"
    ''' before agregarDetalle runs, so a successful add falls through to the clearing branch below.
    ''' A failure that sets "nolimpia" exits with the entries kept. An empty product code sets no
    ''' marker, so the entries are cleared anyway.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            txtFocus.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Objeto is late-bound and needs Location, Width and Height. The six lines trace an outline
    ''' that rises 25 pixels above the control on all but its rightmost 16 pixels. For example, a
    ''' control at X = 100, Y = 50 with Width 120 gets a top edge at y = 25 from x = 98 to 202.
    ''' </summary>
    Public Sub MoverLinea(ByVal Objeto As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()
        Linea1.Visible = Mostrar
        Linea2.Visible = Mostrar
        Linea3.Visible = Mostrar
        Linea4.Visible = Mostrar
        Linea5.Visible = Mostrar
        Linea6.Visible = Mostrar
        Linea1.SetBounds((Objeto.Location.X - 2), (Objeto.Location.Y - 25), 3, 45)
        ' The bottom edge is placed at Y + 19 whatever Height is, while the right edge uses
        ' Height.
        Linea2.SetBounds((Objeto.Location.X - 2), (Objeto.Location.Y + 19), (Objeto.Width + 4), 3)
        Linea3.SetBounds((Objeto.Location.X + Objeto.Width - 1), (Objeto.Location.Y - 2), 3, (Objeto.Height + 2))
        Linea4.SetBounds((Objeto.Location.X + Objeto.Width - 16), (Objeto.Location.Y - 2), 15, 3)
        Linea5.SetBounds((Objeto.Location.X + Objeto.Width - 18), (Objeto.Location.Y - 25), 3, 25)
        Linea6.SetBounds((Objeto.Location.X - 2), (Objeto.Location.Y - 25), (Objeto.Width - 16), 3)
    End Sub

End Class
End Namespace

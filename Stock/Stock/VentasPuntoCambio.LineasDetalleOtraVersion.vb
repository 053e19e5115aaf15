' Builds and edits the sale's detail lines in the detVentasPunto table. agregarDetalle checks the
' entered code and quantity, then MakeDataSet works out the discount, the exempt or taxed amount
' and the VAT from the form's numeric boxes and either appends a row or overwrites the row chosen
' by Linea. CargarLinea goes the other way: it copies a stored row back into the entry boxes and
' sets EstadoDetalle to 2, so the next MakeDataSet overwrites that row instead of appending one.
' txtFocus works as a hidden relay whose text picks which of these steps runs when it gets focus.
' MoverLinea draws a frame of six line controls around a given field.
Imports BaseDeDatos.ClsDataBase
Imports System.Data.SqlClient

Imports Funcion.Cadena
Imports Funcion.Fechas
Imports Stock.Principal


Namespace Stock
Partial Public Class VentasPuntoCambio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every box is converted from its text to Decimal on assignment; agregarDetalle only fills
    ''' empty quantity and price boxes with 0, and the other boxes are not checked here.
    ''' </summary>
    Private Sub MakeDataSet()

        Dim cantidad As Decimal = TxtMoneda3.Text 'CANTIDAD
        Dim precioBruto As Decimal = TxtMoneda4.Text
        Dim descuentoBruto As Decimal
        Dim Gravada As Decimal
        Dim Exenta As Decimal
        Dim Iva As Decimal
        Dim preciocosto As Decimal = TxtMoneda18.Text
        Dim smlcajaunitaria As Decimal = TxtMoneda6.Text
        Dim costopromedio As Decimal = TxtMoneda33.text
        Dim MonDescuentoLinea As Decimal = TxtMoneda32.Text

        Dim TotalIva As Decimal = TxtMoneda19.Text
        Dim Iva10 As Decimal = TxtMoneda20.Text
        Dim ImpuestoBruto As Decimal
        Dim Impuesto As Decimal
        Dim PorIva As Decimal

        Dim base10 As Decimal = TxtMoneda17.Text
        Dim TasaIva As Decimal = TxtMoneda21.Text
        Dim Tasa5 As Decimal = TxtMoneda22.Text
        Dim BaseCero As Decimal = TxtMoneda23.Text

        ' Picks the VAT divisor (Impuesto) and rate (PorIva). The alternative pair (TxtMoneda23,
        ' TxtMoneda22) is used only when CALCIVA is 1 and the TxtMoneda6 box is not zero; every
        ' other case uses TxtMoneda20 and TxtMoneda19.
        If CALCIVA = 1 Then
            If TxtMoneda6.Text = 0 Then
                Impuesto = Iva10
                PorIva = TotalIva
            Else
                Impuesto = BaseCero
                PorIva = Tasa5
            End If
        Else
            Impuesto = Iva10
            PorIva = TotalIva
        End If

        Dim PorDesc As Decimal = MonDescuentoLinea

        ' descuentoBruto is the discount per unit and descuento is the discount for the whole
        ' quantity, for example a price of 200 at 10% gives 20 per unit and 60 for a quantity of
        ' 3, each rounded to CANDECIMALES.
        descuentoBruto = (precioBruto * PorDesc) / 100
        descuentoBruto = Math.Round(descuentoBruto, CANDECIMALES)

        Dim descuento As Decimal = ((cantidad * precioBruto) * PorDesc) / 100 ''DESCUENTO DEBE SER MULTIPLICADO POR LA CANTIDAD.
        descuento = Math.Round(descuento, CANDECIMALES)

        Dim precioVentaNeto As Decimal

        ' A zero in TxtMoneda6 makes the line exempt with no VAT; otherwise quantity times the
        ' gross price goes to Gravada. In both cases the discount is left out of that amount.
        If TxtMoneda6.Text = 0 Then

            Exenta = cantidad * precioBruto
            Gravada = 0
            Iva = 0

            If precioVentaNeto = 0 Then
                precioVentaNeto = precioBruto - descuentoBruto
            End If

        Else
            Exenta = 0
            Gravada = cantidad * precioBruto

            If precioVentaNeto = 0 Then
                precioVentaNeto = precioBruto - descuentoBruto
            End If

            ' When TextBox11 holds 1, the price is taken as VAT-inclusive and divided by Impuesto,
            ' so 180 with a divisor of 1.1 becomes 163.64 at two decimals.
            If CDbl(TextBox11.Text) = 1 Then
                precioVentaNeto = Math.Round(precioVentaNeto / Impuesto, CANDECIMALES)
            End If

            ' VAT is left unrounded, for example 3 × 163.64 × 10 / 100 = 49.092.
            Iva = (cantidad * precioVentaNeto * PorIva) / 100

        End If

        ' When the two Tag values differ, both costs are scaled by TxtMoneda15 / TxtMoneda1, for
        ' example a cost of 10 with 5 and 2 becomes 25.
        If TextBox10.Tag <> TextBox6.Tag Then

            costopromedio = (costopromedio * Me.TxtMoneda15.Text) / TxtMoneda1.Text
            preciocosto = (preciocosto * Me.TxtMoneda15.Text) / TxtMoneda1.Text
        End If

        ' A DataTable can belong to only one DataSet, so adding it a second time would raise an
        ' exception.
        If myDataSet.Tables.Contains("detVentasPunto") = False Then
            myDataSet.Tables.Add(detVentasPunto)
        End If
        ' This must run after the exempt/taxed branch, because it overwrites TxtMoneda6, the box
        ' that branch tests. The rows below read Exenta, Gravada, UltimoCosto and Costopromedio
        ' back from these boxes, not from the variables.
        Me.TxtMoneda18.TextoSQL(CStr(preciocosto))
        Me.TxtMoneda5.TextoSQL(CStr(Exenta))
        Me.TxtMoneda6.TextoSQL(CStr(Gravada))
        Me.TxtMoneda33.TextoSQL(CStr(costopromedio))
        ' Linea is the 1-based number of the row loaded by CargarLinea. After the overwrite, the
        ' grid selects that row, and both Linea and EstadoDetalle go back to 0 so the next entry
        ' appends.
        If EstadoDetalle = 2 Then

            detVentasPunto.Rows(Linea - 1)("Codigo") = Me.TextBox9.Text
            detVentasPunto.Rows(Linea - 1)("Descripcion") = Me.TextBox10.Text
            detVentasPunto.Rows(Linea - 1)("Cantidad") = Me.TxtMoneda3.Text
            detVentasPunto.Rows(Linea - 1)("precioventabruto") = Me.TxtMoneda4.Text
            detVentasPunto.Rows(Linea - 1)("DescuentoLinea") = Me.TxtMoneda32.Text

            detVentasPunto.Rows(Linea - 1)("precioventaneto") = precioVentaNeto
            detVentasPunto.Rows(Linea - 1)("precioventalista") = precioventalista
            detVentasPunto.Rows(Linea - 1)("Exenta") = Me.TxtMoneda5.Text
            detVentasPunto.Rows(Linea - 1)("Gravada") = Me.TxtMoneda6.Text
            detVentasPunto.Rows(Linea - 1)("Iva") = Iva
            detVentasPunto.Rows(Linea - 1)("PorIva") = PorIva
            detVentasPunto.Rows(Linea - 1)("PorDesc") = PorDesc
            detVentasPunto.Rows(Linea - 1)("Descuento") = descuento

            detVentasPunto.Rows(Linea - 1)("UltimoCosto") = Me.TxtMoneda18.Text ''ULTIMOCOSTO
            detVentasPunto.Rows(Linea - 1)("Costopromedio") = Me.TxtMoneda33.text ''TxtMoneda33

            detVentasPunto.Rows(Linea - 1)("Eliminado") = 0
            ' Three separate lookups in PRODUCTOS by the barcode in TextBox9 and the company
            ' EmpCodigo.
            detVentasPunto.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo) 'porcencomi
            detVentasPunto.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo) 'CODPRODUCTO
            detVentasPunto.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo)
            dgDetalle.CurrentCell = New DataGridCell(Linea - 1, 0)
            dgDetalle.Select(Linea - 1)
            Linea = 0
            EstadoDetalle = 0

        Else
            Dim dRow As DataRow
            Dim _Linea As Integer

            ' The new row's Lin is the count plus one, so with 4 rows it gets Lin 5 at index 4.
            ' The row is added first and then filled through that index.
            _Linea = detVentasPunto.Rows.Count + 1
            dRow = detVentasPunto.NewRow
            dRow("Lin") = _Linea
            detVentasPunto.Rows.Add(dRow)

            detVentasPunto.Rows(_Linea - 1)("Codigo") = Me.TextBox9.Text
            detVentasPunto.Rows(_Linea - 1)("Descripcion") = Me.TextBox10.Text
            detVentasPunto.Rows(_Linea - 1)("Cantidad") = Me.TxtMoneda3.Text
            detVentasPunto.Rows(_Linea - 1)("precioventabruto") = Me.TxtMoneda4.Text
            detVentasPunto.Rows(_Linea - 1)("precioventaneto") = precioVentaNeto
            detVentasPunto.Rows(_Linea - 1)("precioventalista") = precioventalista
            detVentasPunto.Rows(_Linea - 1)("Exenta") = Me.TxtMoneda5.Text
            detVentasPunto.Rows(_Linea - 1)("Gravada") = Me.TxtMoneda6.Text
            detVentasPunto.Rows(_Linea - 1)("Iva") = Iva
            detVentasPunto.Rows(_Linea - 1)("PorIva") = PorIva
            detVentasPunto.Rows(_Linea - 1)("PorDesc") = PorDesc
            detVentasPunto.Rows(_Linea - 1)("Descuento") = descuento
            detVentasPunto.Rows(_Linea - 1)("DescuentoLinea") = Me.TxtMoneda32.Text

            detVentasPunto.Rows(_Linea - 1)("UltimoCosto") = Me.TxtMoneda18.Text ''ULTIMOCOSTO
            detVentasPunto.Rows(_Linea - 1)("Costopromedio") = Me.TxtMoneda33.Text ''TxtMoneda33

            detVentasPunto.Rows(_Linea - 1)("Eliminado") = 0
            detVentasPunto.Rows(_Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo) 'porcencomi
            detVentasPunto.Rows(_Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo) 'CODPRODUCTO
            detVentasPunto.Rows(_Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", Me.TextBox9.Text, EmpCodigo)
        End If
        ' Totals are recomputed after either path, so they include the new or changed row.
        Call MakeTotales()
    End Sub

    ''' <summary>
    ''' Only eight of the row's columns get a style; columns such as Iva, PorIva and precioventaneto
    ''' stay in the table but are not shown. MappingName must equal the table name for the style to
    ''' apply.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim dgTableStyle1 As New DataGridTableStyle

        dgTableStyle1.MappingName = "detVentasPunto"
        dgTableStyle1.AlternatingBackColor = Color.LightGray

        Dim TextCol0 As New DataGridTextBoxColumn
        TextCol0.MappingName = "Lin"
        TextCol0.HeaderText = ""
        TextCol0.Width = 25
        dgTableStyle1.GridColumnStyles.Add(TextCol0)

        Dim TextCol As New DataGridTextBoxColumn
        TextCol.MappingName = "Codigo"
        TextCol.HeaderText = "Codigo"
        TextCol.Width = 90
        dgTableStyle1.GridColumnStyles.Add(TextCol)

        Dim TextCol1 As New DataGridTextBoxColumn
        TextCol1.MappingName = "Descripcion"
        TextCol1.HeaderText = "Descripción"
        TextCol1.Width = 220
        dgTableStyle1.GridColumnStyles.Add(TextCol1)

        Dim TextCol2 As New DataGridTextBoxColumn
        TextCol2.MappingName = "Cantidad"
        TextCol2.HeaderText = "Cantidad"
        TextCol2.Width = 60

        dgTableStyle1.GridColumnStyles.Add(TextCol2)

        Dim TextCol20 As New DataGridTextBoxColumn
        TextCol20.MappingName = "DescuentoLinea"
        TextCol20.HeaderText = "Des.%"
        TextCol20.Width = 40
        dgTableStyle1.GridColumnStyles.Add(TextCol20)

        Dim TextCol3 As New DataGridTextBoxColumn
        TextCol3.MappingName = "Precioventabruto"
        TextCol3.HeaderText = "Precio"
        TextCol3.Width = 70
        dgTableStyle1.GridColumnStyles.Add(TextCol3)


        Dim TextCol11 As New DataGridTextBoxColumn
        TextCol11.MappingName = "Exenta"
        TextCol11.HeaderText = "Exenta"
        TextCol11.Width = 70
        dgTableStyle1.GridColumnStyles.Add(TextCol11)

        Dim TextCol4 As New DataGridTextBoxColumn
        TextCol4.MappingName = "Gravada"
        TextCol4.HeaderText = "Gravada"
        TextCol4.Width = 70
        dgTableStyle1.GridColumnStyles.Add(TextCol4)


        dgTableStyle1.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgDetalle.ReadOnly = True
        ' This runs on every add, so clearing first keeps one style per table name.
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dgTableStyle1)

    End Sub


    ''' <summary>
    ''' Empties the entry fields and returns focus to the code box for the next line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()

        Call limpiarDetalle()
        Me.TextBox9.Focus()

    End Sub

    ''' <summary>
    ''' Linea must already hold a 1-based row number. Only code, description, quantity, discount,
    ''' price, exempt and taxed amounts are loaded back, and the costs are recomputed from the boxes
    ''' when MakeDataSet runs.
    ''' </summary>
    Private Sub CargarLinea()

        Me.TextBox9.Text = detVentasPunto.Rows(Linea - 1)("Codigo")

        Me.TextBox10.Text = detVentasPunto.Rows(Linea - 1)("Descripcion")

        Dim Cantidad As Decimal = detVentasPunto.Rows(Linea - 1)("Cantidad")
        Me.TxtMoneda3.Text = Cantidad
        Me.TxtMoneda3.TextoSQL(Me.TxtMoneda3.Text)
        Dim DescuentoLinea As Decimal = detVentasPunto.Rows(Linea - 1)("DescuentoLinea")
        Me.TxtMoneda32.Text = DescuentoLinea
        Me.TxtMoneda32.TextoSQL(Me.TxtMoneda32.Text)
        Dim precioventabruto As Decimal = detVentasPunto.Rows(Linea - 1)("Precioventabruto")
        Me.TxtMoneda4.Text = precioventabruto
        Me.TxtMoneda4.TextoSQL(Me.TxtMoneda4.Text)
        Me.TxtMoneda5.Text = detVentasPunto.Rows(Linea - 1)("Exenta")
        Me.TxtMoneda6.Text = detVentasPunto.Rows(Linea - 1)("Gravada")
        Call MakeTotales()
        ' Marks the entry as an edit, so MakeDataSet overwrites row Linea instead of appending.
        EstadoDetalle = 2
    End Sub


    Public Sub agregarDetalle()

        ' The code box is checked before the quantity. Each failure exits before MakeDataSet, so
        ' nothing is written to the table.
        If Me.TextBox9.Text = "" Then
            Call Mensaje("El codigo ingresado no existe")
            Me.TextBox9.Focus()
            Exit Sub
        End If

        If Me.TxtMoneda3.Text = "" Then
            Me.TxtMoneda3.Text = 0
        End If

        If Me.TxtMoneda4.Text = "" Then
            Me.TxtMoneda4.Text = 0
        End If

        ' The "nolimpia" marker tells txtFocus_GotFocus to keep the entered values instead of
        ' clearing them.
        If CDbl(Me.TxtMoneda3.Text) = 0 Then
            Call Mensaje("Ingrese la cantidad")
            Me.txtFocus.Text = "nolimpia"
            Me.TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDbl(Me.TxtMoneda4.Text) = 0 Then
        End If

        Call MakeDataSet()

        Call MakeDataStyle()

        Me.dgDetalle.DataSource = myDataSet.tables("detVentasPunto")

        ' While lines exist, TextBox6 is disabled, and its Tag is the one MakeDataSet compares for
        ' cost conversion.
        If detVentasPunto.Rows.Count > 0 Then
            GroupBox2.Enabled = False
            GroupBox7.Enabled = False
            TextBox6.Enabled = False
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing

            TextBox6.Enabled = True
        End If

        Call limpiarDetalle()
        Dim lastrow As Integer
        ' After an append, this selects the new last row.
        lastrow = detVentasPunto.Rows.Count - 1
        Me.dgDetalle.CurrentCell = New DataGridCell(lastrow, 0)

        ' The change is recalculated once the table holds at least one line, and collecting
        ' payment becomes possible.
        Call CalcularVuelto()
        cmdAceptaFormaCobro.Enabled = True


    End Sub

    ''' <summary>
    ''' The three checks test the same text one after another, so one focus event can run more than
    ''' one of these steps.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If Me.txtFocus.Text = "linea" Then
            ' The text is changed before agregarDetalle runs, so the next check also fires and
            ' clears the fields afterwards. If agregarDetalle rejects a zero quantity, it sets the
            ' text to "nolimpia", the entered values stay and focus stays on the quantity.
            Me.txtFocus.Text = "agregarNuevoDetalle()"
            Call agregarDetalle()
            If Me.txtFocus.Text = "nolimpia" Then Exit Sub
            Me.TextBox9.Focus()
        End If

        ' Reached directly when the text already holds this value, or right after a successful add
        ' from the "linea" branch.
        If Me.txtFocus.Text = "agregarNuevoDetalle()" Then
            Call agregarNuevoDetalle()
            Me.TextBox9.Focus()
        End If

        ' With the marker still set from a rejected quantity, only the focus moves and no fields
        ' are cleared.
        If Me.txtFocus.Text = "nolimpia" Then
            Me.TextBox9.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Campo is used late-bound through Location, Width and Height. Mostrar shows or hides all six
    ''' lines, and BringToFront keeps them drawn above other controls. For a field at (100, 50) that
    ''' is 80 wide, Linea1 is placed at (98, 25) sized 3×45 and Linea2 at (98, 69) sized 84×3.
    ''' </summary>
    Public Sub MoverLinea(ByVal Campo As Object, ByVal Mostrar As Boolean)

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

        Linea1.SetBounds(Campo.Location.X - 2, Campo.Location.Y - 25, 3, 45)
        Linea2.SetBounds(Campo.Location.X - 2, Campo.Location.Y + 19, Campo.Width + 4, 3)
        Linea3.SetBounds(Campo.Location.X + Campo.Width - 1, Campo.Location.Y - 2, 3, Campo.Height + 2)
        Linea4.SetBounds(Campo.Location.X + Campo.Width - 16, Campo.Location.Y - 2, 15, 3)
        Linea5.SetBounds(Campo.Location.X + Campo.Width - 18, Campo.Location.Y - 25, 3, 25)
        Linea6.SetBounds(Campo.Location.X - 2, Campo.Location.Y - 25, Campo.Width - 16, 3)

    End Sub


End Class
End Namespace

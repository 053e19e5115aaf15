' Holds the detail-line logic of a return form. It checks the product, quantity and price typed
' in, computes exempt or taxed amounts, discount and tax, and writes them into the detDevolucion
' table shown in the dgDetalle grid. agregarDetalle validates the input, then MakeDataSet either
' overwrites the row chosen by Linea, when CargarLinea has set EstadoDetalle to 2, or appends a
' new numbered row. MakeDataStyle then restyles and rebinds the grid. Nuevo resets the header and
' starts an empty data set, and txtFocus carries a command string that its GotFocus handler runs.
Namespace stock
Partial Public Class Devolucion_Telveza
	Inherits System.Windows.Forms.Form


#Region " UCMantenimiento "

    ''' <summary>
    ''' Reads every amount with CDec, which throws on blank or non-numeric text, so the boxes must
    ''' hold numbers before the call. agregarDetalle fills only TxtMoneda3 and TxtMoneda4 with 0
    ''' when they are empty. The method picks rates by the Principal.CALCIVA and CALCDESC flags,
    ''' computes the line values, formats them back through TxtMonedaTemp, stores the row and
    ''' finishes with MakeTotales.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim TotDisponible As Decimal = CDec(TxtMoneda3.Text)
        Dim Exenta As Decimal = CDec(TxtMoneda4.Text)
        Dim Gravada As Decimal = CDec(TxtMoneda4.Text)
        Dim Porcentaje As Decimal = CDec(TxtMoneda6.Text)
        Dim Descuento As Decimal = CDec(TxtMoneda5.Text)
        Dim PrecioNeto As Decimal
        Dim UltimoCosto As Decimal = CDec(TxtMoneda18.Text)

        Dim costopromedio As Decimal
        costopromedio = 0

        Dim Cantidad As Decimal = CDec(TxtMoneda19.Text)
        Dim PrecioVenta As Decimal = CDec(TxtMoneda20.Text)
        Dim PorDesc As Decimal
        Dim PorIva As Decimal

        Dim Porc_Iva As Decimal = CDec(TxtMoneda17.Text)
        Dim Porc_Desc As Decimal = CDec(TxtMoneda21.Text)
        Dim SumIva As Decimal = CDec(TxtMoneda22.Text)
        Dim SumPrecio As Decimal = CDec(TxtMoneda23.Text)

        Dim DescBruto As Decimal
        Dim Descuento1 As Decimal
        Dim Subtotal1 As Decimal
        Dim Exenta1 As Decimal
        Dim Gravada1 As Decimal
        Dim iva As Decimal

        ' When CALCIVA is 1, the net-price divisor and tax rate come from the summed boxes
        ' TxtMoneda23 and TxtMoneda22; otherwise they come from TxtMoneda20 and TxtMoneda19.
        If Principal.CALCIVA = 1 Then
            DescBruto = SumPrecio
            PorIva = SumIva
        Else
            DescBruto = PrecioVenta
            PorIva = Cantidad
        End If
        If Principal.CALCDESC = 1 Then
            PorDesc = Porc_Iva
        Else
            PorDesc = Porc_Desc
        End If

        ' Example: an amount of 100 in TxtMoneda4, PorDesc 10 and quantity 3 in TxtMoneda3 give
        ' Descuento1 = 10 and Subtotal1 = 30, and Subtotal1 is what gets stored as Descuento.
        Descuento1 = (Exenta * PorDesc) / 100
        Subtotal1 = (TotDisponible * Exenta * PorDesc) / 100

        ' A zero in TxtMoneda6 makes the line exempt: quantity times amount (3 × 100 = 300) goes
        ' to Exenta with no tax. Any other value moves that total to Gravada and computes tax.
        If TxtMoneda6.Text = 0 Then
            Exenta1 = TotDisponible * Exenta
            Gravada1 = 0
            iva = 0
        Else
            Exenta1 = 0
            Gravada1 = TotDisponible * Exenta
            ' PrecioNeto has not been assigned yet, so it is always 0 here and becomes amount
            ' minus discount. It is then divided by DescBruto, which throws if DescBruto is 0.
            ' Example: (100 − 10) / 1 = 90, and the tax is 3 × 90 × PorIva / 100, or 27 when
            ' PorIva is 10.
            If PrecioNeto = 0 Then
                PrecioNeto = Exenta - Descuento1
            End If
            PrecioNeto = Math.Round((PrecioNeto / DescBruto), candecimales)
            iva = (TotDisponible * PrecioNeto * PorIva) / 100
        End If

        UltimoCosto = 1

        ' Nuevo replaces the data set with one that has no tables, so the first line saved after
        ' it adds the table back. The check keeps the table from being added a second time.
        If myDataSet.Tables.Contains("detDevolucion") = False Then
            myDataSet.Tables.Add(detDevolucion)
        End If

        ' Each value passes through TxtMonedaTemp.TextoText and is read back from its Text, so the
        ' boxes and row cells receive formatted text.
        TxtMonedaTemp.TextoText(UltimoCosto)
        TxtMoneda18.Text = TxtMonedaTemp.Text
        TxtMonedaTemp.TextoText(TotDisponible)
        TxtMoneda3.Text = TxtMonedaTemp.Text
        TxtMonedaTemp.TextoText(Gravada)
        TxtMoneda4.Text = TxtMonedaTemp.Text
        TxtMonedaTemp2.TextoText(PrecioNeto)
        TxtMonedaTemp.Text = TxtMonedaTemp2.Text
        ' The net-price text ends up as TxtMonedaTemp2.TxtMonedaBase, replacing the value assigned
        ' on the line before.
        TxtMonedaTemp.Text = TxtMonedaTemp2.TxtMonedaBase

        ' EstadoDetalle 2 means a loaded row is being edited at 1-based position Linea. Resetting
        ' both values to 0 afterwards makes the next save append a new row.
        If EstadoDetalle = 2 Then

            detDevolucion.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detDevolucion.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detDevolucion.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(Linea - 1).Item("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(Linea - 1).Item("precioventaneto") = TxtMonedaTemp.Text
            detDevolucion.Rows(Linea - 1).Item("precioventalista") = TxtMonedaTemp3.Text
            detDevolucion.Rows(Linea - 1).Item("Exenta") = Exenta1
            detDevolucion.Rows(Linea - 1).Item("Gravada") = Gravada1
            detDevolucion.Rows(Linea - 1).Item("Iva") = iva
            detDevolucion.Rows(Linea - 1).Item("PorIva") = PorIva
            detDevolucion.Rows(Linea - 1).Item("PorDesc") = PorDesc
            detDevolucion.Rows(Linea - 1).Item("Descuento") = Subtotal1
            detDevolucion.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(Linea - 1).Item("Costopromedio") = costopromedio
            detDevolucion.Rows(Linea - 1).Item("Eliminado") = 0
            ' Commission percentage, product code and currency code are looked up in PRODUCTOS by
            ' the barcode in TextBox9 for the current company.
            detDevolucion.Rows(Linea - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), "")
            detDevolucion.Rows(Linea - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), "")
            detDevolucion.Rows(Linea - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), "")

            Linea = 0
            EstadoDetalle = 0
        Else

            Dim newRow As DataRow
            Dim NumItem As Integer

            ' Lin is the row count plus one, and Rows.Add appends at the end, so the new row sits
            ' at index NumItem − 1. Example: with 2 rows, the new row gets Lin 3 at index 2.
            NumItem = detDevolucion.Rows.Count + 1
            newRow = detDevolucion.NewRow
            newRow.Item("Lin") = NumItem
            detDevolucion.Rows.Add(newRow)

            detDevolucion.Rows(NumItem - 1).Item("Codigo") = TextBox9.Text
            detDevolucion.Rows(NumItem - 1).Item("Descripcion") = TextBox10.Text
            detDevolucion.Rows(NumItem - 1).Item("Cantidad") = TxtMoneda3.Text
            detDevolucion.Rows(NumItem - 1).Item("precioventabruto") = TxtMoneda4.Text
            detDevolucion.Rows(NumItem - 1).Item("precioventaneto") = TxtMonedaTemp.Text
            detDevolucion.Rows(NumItem - 1).Item("precioventalista") = TxtMonedaTemp3.Text
            detDevolucion.Rows(NumItem - 1).Item("Exenta") = Exenta1
            detDevolucion.Rows(NumItem - 1).Item("Gravada") = Gravada1
            detDevolucion.Rows(NumItem - 1).Item("Iva") = iva
            detDevolucion.Rows(NumItem - 1).Item("PorIva") = PorIva
            detDevolucion.Rows(NumItem - 1).Item("PorDesc") = PorDesc
            detDevolucion.Rows(NumItem - 1).Item("Descuento") = Subtotal1
            detDevolucion.Rows(NumItem - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detDevolucion.Rows(NumItem - 1).Item("Costopromedio") = costopromedio
            detDevolucion.Rows(NumItem - 1).Item("Eliminado") = 0
            detDevolucion.Rows(NumItem - 1).Item("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), "")
            detDevolucion.Rows(NumItem - 1).Item("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), "")
            detDevolucion.Rows(NumItem - 1).Item("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), "")

        End If

        MakeTotales()
    End Sub

    ''' <summary>
    ''' Maps the style to the table name detDevolucion, so it only applies when the grid shows a
    ''' table with that name. Existing styles are cleared first because the collection rejects a
    ''' second style with the same MappingName, and this method runs again on every saved line.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim ts As New DataGridTableStyle()

        ts.MappingName = "detDevolucion"
        ts.AlternatingBackColor = Color.LightGray

        'Agrega las columnas 
        Dim cLin As New DataGridTextBoxColumn()
        cLin.MappingName = "Lin"
        cLin.HeaderText = "Lin"
        cLin.Width = 20
        ts.GridColumnStyles.Add(cLin)

        Dim cCodigo As New DataGridTextBoxColumn()
        cCodigo.MappingName = "Codigo"
        cCodigo.HeaderText = "Codigo"
        cCodigo.Width = 90
        ts.GridColumnStyles.Add(cCodigo)

        Dim cDescripcion As New DataGridTextBoxColumn()
        cDescripcion.MappingName = "Descripcion"
        cDescripcion.HeaderText = "Descripción"
        cDescripcion.Width = 220
        ts.GridColumnStyles.Add(cDescripcion)

        Dim cCantidad As New DataGridTextBoxColumn()
        cCantidad.MappingName = "Cantidad"
        cCantidad.HeaderText = "Cantidad"
        cCantidad.Width = 90
        ts.GridColumnStyles.Add(cCantidad)

        Dim cPrecioVentaBruto As New DataGridTextBoxColumn()
        cPrecioVentaBruto.MappingName = "Precioventabruto"
        cPrecioVentaBruto.HeaderText = "Precio"
        cPrecioVentaBruto.Width = 90
        ts.GridColumnStyles.Add(cPrecioVentaBruto)

        Dim cExenta As New DataGridTextBoxColumn()
        cExenta.MappingName = "Exenta"
        cExenta.HeaderText = "Exenta"
        cExenta.Width = 90
        ts.GridColumnStyles.Add(cExenta)

        Dim cGravada As New DataGridTextBoxColumn()
        cGravada.MappingName = "Gravada"
        cGravada.HeaderText = "Gravada"
        cGravada.Width = 90
        ts.GridColumnStyles.Add(cGravada)

        ts.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True

        dgDetalle.TableStyles.Clear()

        dgDetalle.TableStyles.Add(ts)

    End Sub

    ''' <summary>
    ''' Clears the detail inputs and puts the cursor in the product box, ready for a new line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Copies row Linea back into the inputs, so Linea must be between 1 and the row count. Exenta
    ''' and Gravada land in TxtMoneda5 and TxtMoneda6. Setting EstadoDetalle to 2 makes the next
    ''' MakeDataSet overwrite this row instead of appending one.
    ''' </summary>
    Private Sub CargarLinea()

        TextBox9.Text = detDevolucion.Rows(Linea - 1).Item("Codigo")
        TextBox10.Text = detDevolucion.Rows(Linea - 1).Item("Descripcion")
        TxtMoneda3.Text = detDevolucion.Rows(Linea - 1).Item("Cantidad")
        TxtMoneda4.Text = detDevolucion.Rows(Linea - 1).Item("Precioventabruto")
        TxtMoneda5.Text = detDevolucion.Rows(Linea - 1).Item("Exenta")
        TxtMoneda6.Text = detDevolucion.Rows(Linea - 1).Item("Gravada")

        MakeTotales()
        TextBox9.Focus()

        EstadoDetalle = 2
    End Sub

    Public Sub agregarDetalle()

        If TextBox9.Text.Length = 0 Then
            Mensaje("Debe cargar un Producto")
            TextBox9.Focus()
            Exit Sub
        End If

        ' Blank boxes become 0 before the CDbl checks, so the conversion does not throw and an
        ' empty field is reported as missing.
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = CStr(0)
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = CStr(0)

        If CDbl(TxtMoneda3.Text) = 0 Then
            Mensaje("Ingrese la cantidad")
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If CDbl(TxtMoneda4.Text) = 0 Then
            Mensaje("Ingrese el Costo")
            TxtMoneda4.Focus()
            Exit Sub
        End If

        If CDbl(TxtMoneda3.Text) = 0 And CDbl(TxtMoneda4.Text) = 0 Then
            Mensaje("Debe cargar valores numéricos en una columna")
            TxtMoneda3.Focus()
            Exit Sub
        End If

        ' The row is written first, then the style is rebuilt and the grid is rebound so it shows
        ' the changed table.
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.tables("detDevolucion")

    End Sub

#End Region

#Region " Formatear Expresiones Regulares "

    ''' <summary>
    ''' Keeps, in order, each character of text that also appears in ValidChars, using 1-based Mid
    ''' and InStr. Example: "a1b2" filtered by "0123456789" gives "12". When nothing matches, result
    ''' is never assigned and Nothing is returned rather than an empty string.
    ''' </summary>
    Public Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        Dim i As Integer
        Dim result As String
        Dim tam As Integer
        tam = Len(text)
        For i = 1 To tam
            If InStr(ValidChars, Mid(text, i, 1)) <> 0 Then result &= Mid(text, i, 1)
        Next
        Return result
    End Function

#End Region

    ''' <summary>
    ''' Stores a command string in txtFocus and focuses it, so txtFocus_GotFocus does the work.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' For "linea", the current line is saved and the command is switched to
    ''' "agregarNuevoDetalle()". The second check then sees that new text in the same call and
    ''' clears the inputs, so both steps run in one pass.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            agregarDetalle()
            txtFocus.Text = "agregarNuevoDetalle()"
            txtFocus.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Frames Objeto with six line controls and shows or hides them by Mostrar. Objeto is
    ''' late-bound and must expose Location, Width and Height. Example: for a control at (100, 50)
    ''' that is 80 wide, Linea1 is placed at x 98, y 25, 3 wide and 45 tall, and Linea2 at y 69, 84
    ''' wide.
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

        Linea1.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, 3, 45)

        Linea2.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y + 19, Objeto.Width + 4, 3)

        Linea3.SetBounds(Objeto.Location.X + Objeto.Width - 1, Objeto.Location.Y - 2, 3, Objeto.Height + 2)

        Linea4.SetBounds(Objeto.Location.X + Objeto.Width - 16, Objeto.Location.Y - 2, 15, 3)

        Linea5.SetBounds(Objeto.Location.X + Objeto.Width - 18, Objeto.Location.Y - 25, 3, 25)

        Linea6.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, Objeto.Width - 16, 3)
    End Sub

    ''' <summary>
    ''' Resets the form for a new return: branch number from SUCURSAL, a default date when none is
    ''' set, a cleared detail, a rebuilt table and style, default currency and, when CALCIVA is 1,
    ''' default tax.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        TextBox11.Text = CStr(sentFuncion.Validar_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), CStr(Principal.EmpCodigo), ""))
        TextBox11.Tag = Principal.SucCodigo
        Label30.Text = Principal.SucDescripcion
        If TextBox5.Text = "" Then TextBox5.Text = funFecha()

        limpiarDetalle()
        TextBox11.Focus()
        MakeTable()
        MakeDataStyle()

        ' The new DataSet has no tables, so looking up detDevolucion yields Nothing and the grid
        ' stays unbound until MakeDataSet adds the table.
        myDataSet = New DataSet("detDevolucion")
        dgDetalle.DataSource = myDataSet.tables("detDevolucion")

        If TextBox6.Text = "" Then
            MonedaPredeterminada()
        End If
        If Principal.CALCIVA = 1 Then
            IvaPredeterminado()
        End If

        txtFocus.Text = "agregarNuevoDetalle()"
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda26.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label21.Text = ""
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        ' Emission reason code 2 is kept in the Tag. The key-column argument is built as
        ' "CODTIPOMOTIVO = 5 AND CODMOTIVOEMISION", so both lookups pass type 5 and code 2
        ' together.
        TextBox18.Tag = 2
        TextBox18.Text = sentFuncion.Descripcion_Tabla("NUMMOTIVOEMISION", "MOTIVOEMISION", "CODTIPOMOTIVO = " & CStr(5) & " AND " & "CODMOTIVOEMISION", TextBox18.Tag, Principal.EmpCodigo)
        Label26.Text = sentFuncion.Descripcion_Tabla("DESMOTIVOEMISION", "MOTIVOEMISION", "CODTIPOMOTIVO = " & CStr(5) & " AND " & "CODMOTIVOEMISION", TextBox18.Tag, Principal.EmpCodigo)

        decimalmoneda()
    End Sub

End Class
End Namespace

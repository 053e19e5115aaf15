' Builds and edits the detail lines of a sales quote. MakeDataSet reads quantity, price, discount
' and tax rates from the entry fields, works out the exempt or taxed amount, discount, net price
' and tax, and writes them into the detPresupuestoVentas table: it either overwrites the row
' loaded by CargarLinea (EstadoDetalle = 2) or appends a new one, then recomputes totals.
' agregarDetalle validates the entry before calling it, rebinds the grid and clears the fields.
' The text of txtFocus acts as a command that its GotFocus handler reads. Option Compare Text
' makes all these string comparisons case-insensitive.
Option Compare Text
Imports MetroFramework
Imports Funcion.Funcion
Namespace stock
Partial Public Class PresupuestoVentaDolarTigre
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared as Object, so calls such as Tables.Contains and tables(...) are resolved at run
    ''' time.
    ''' </summary>
    Dim myDataSet As Object
    ''' <summary>
    ''' 1-based number of the row being edited; rows are indexed as Linea - 1, and it is reset to 0
    ''' after the row is overwritten.
    ''' </summary>
    Private Linea As Integer

    ''' <summary>
    ''' Copied as-is into every row written by MakeDataSet; nothing here assigns it.
    ''' </summary>
    Private precioventalista As Decimal
    ''' <summary>
    ''' Number of decimals used to round the unit discount and the tax-stripped net price.
    ''' </summary>
    Private canDecimales As Integer
    Dim ultimocosto As Decimal

    ''' <summary>
    ''' Computes the line from field values and stores it, so the entry fields must hold numeric
    ''' text when it runs; CDec throws on anything else.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim cantidad As Decimal = CDec(TxtMoneda3.Text)
        Dim precio As Decimal = CDec(TxtMoneda4.Text)
        Dim exenta, gravada, iva As Decimal
        Dim gravadaAnterior As Decimal = CDec(TxtMoneda6.Text)
        ' Read from the field and written back to it before the row copies the field text.
        ultimocosto = CDec(TxtMoneda18.Text)
        Dim precioNeto As Decimal = 0, costoPromedio As Decimal
        costoPromedio = 0
        Dim descUnitario, descuento, porIva2, divIva2 As Decimal
        Dim porIva1 As Decimal = CDec(TxtMoneda19.Text)
        Dim divIva1 As Decimal = CDec(TxtMoneda20.Text)
        Dim porIva, divIva, porDesc, porDesc2 As Decimal
        Dim porDesc1 As Decimal = CDec(TxtMoneda17.Text)
        porDesc2 = CDec(TxtMoneda21.Text)
        porIva2 = CDec(TxtMoneda22.Text)
        divIva2 = CDec(TxtMoneda23.Text)

        ' With CALCIVA = 1, a client flagged exempt gets a zero rate. Otherwise rate set 1
        ' (TxtMoneda19/20) applies when the taxed field is zero, and set 2 (TxtMoneda22/23) when
        ' it is not. With CALCIVA off, set 1 always applies.
        If CDbl(Principal.CALCIVA) = 1 Then
            If sentFuncion.Validar_Tabla("CLIENTEEXENTO", "CLIENTES", "CODCLIENTE", CStr(TextBox2.Tag), CStr(Principal.EmpCodigo), True) = 1 Then
                divIva = 0
                porIva = 0
            Else
                ' TxtMoneda6 still holds the value typed or loaded before this call, because it is
                ' overwritten only further down.
                If CDbl(TxtMoneda6.Text) = 0 Then
                    divIva = divIva1
                    porIva = porIva1
                Else
                    divIva = divIva2
                    porIva = porIva2
                End If
            End If
        Else
            divIva = divIva1
            porIva = porIva1
        End If

        ' CALCDESC chooses between the two discount percentages, TxtMoneda17 and TxtMoneda21.
        If CDbl(Principal.CALCDESC) = 1 Then
            porDesc = porDesc1
        Else
            porDesc = porDesc2
        End If

        ' Example: price 100 and 10% discount give a unit discount of 10.00 at 2 decimals. With
        ' quantity 3 the line discount is 30, which is left unrounded.
        descUnitario = precio * porDesc / 100
        descUnitario = Math.Round(descUnitario, canDecimales)
        descuento = cantidad * precio * porDesc / 100

        ' A line is exempt when the taxed field is zero and taxed otherwise. Either way the amount
        ' is quantity times gross price, before any discount.
        If CDbl(TxtMoneda6.Text) = 0 Then
            exenta = cantidad * precio
            gravada = 0
            iva = 0
            If precioNeto = 0 Then
                precioNeto = precio - descUnitario
            End If
        Else
            exenta = 0
            gravada = cantidad * precio
            If precioNeto = 0 Then
                precioNeto = precio - descUnitario
            End If
            ' When TextBox11 is 1 the price includes tax, so it is divided by divIva. Example: 110
            ' / 1.1 gives 100 via Ajuste. A zero divisor, as for an exempt client, skips the
            ' division and only adjusts the price.
            If CDbl(TextBox11.Text) = 1 Then
                If divIva <> 0 Then
                    precioNeto = sentFuncion.Ajuste(precioNeto / divIva, canDecimales)
                Else
                    precioNeto = sentFuncion.Ajuste(precioNeto, canDecimales)
                End If
            End If
            ' Tax is charged on the discounted, tax-free unit price. Example: 3 × 100 × 10 / 100 =
            ' 30.
            iva = cantidad * precioNeto * porIva / 100
        End If

        ' The table is added to the dataset only on the first call; later calls reuse it.
        If myDataSet.Tables.Contains("detPresupuestoVentas") = False Then
            myDataSet.Tables.Add(detPresupuestoVentas)
        End If

        TxtMoneda18.Text = CStr(ultimocosto)
        ' The row's Exenta and Gravada columns are copied from these fields below, so they must be
        ' updated first.
        TxtMoneda5.TextoSQL(CStr(exenta))
        TxtMoneda6.TextoSQL(CStr(gravada))

        ' Edit mode is set by CargarLinea. The loaded row is overwritten in place, then both Linea
        ' and EstadoDetalle are cleared so the next call appends.
        If EstadoDetalle = 2 Then
            detPresupuestoVentas.Rows(Linea - 1)("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(Linea - 1)("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(Linea - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventabruto") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(Linea - 1)("precioventaneto") = precioNeto
            detPresupuestoVentas.Rows(Linea - 1)("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(Linea - 1)("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(Linea - 1)("Gravada") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(Linea - 1)("Iva") = iva
            detPresupuestoVentas.Rows(Linea - 1)("PorIva") = porIva
            detPresupuestoVentas.Rows(Linea - 1)("PorDesc") = porDesc
            detPresupuestoVentas.Rows(Linea - 1)("Descuento") = descuento
            detPresupuestoVentas.Rows(Linea - 1)("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(Linea - 1)("Costopromedio") = costoPromedio
            detPresupuestoVentas.Rows(Linea - 1)("Eliminado") = 0
            ' Commission, product code and currency are looked up in PRODUCTOS by the code in
            ' TextBox9 for the current company.
            detPresupuestoVentas.Rows(Linea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPresupuestoVentas.Rows(Linea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPresupuestoVentas.Rows(Linea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim fila As DataRow
            ' The new row number is one past the current count. Lin is set before Add, and the row
            ' is then addressed at index nroLinea - 1, where Add placed it.
            Dim nroLinea As Integer = detPresupuestoVentas.Rows.Count + 1
            fila = detPresupuestoVentas.NewRow()
            fila("Lin") = nroLinea
            detPresupuestoVentas.Rows.Add(fila)
            detPresupuestoVentas.Rows(nroLinea - 1)("Codigo") = TextBox9.Text
            detPresupuestoVentas.Rows(nroLinea - 1)("Descripcion") = TextBox10.Text
            detPresupuestoVentas.Rows(nroLinea - 1)("Cantidad") = TxtMoneda3.Text
            detPresupuestoVentas.Rows(nroLinea - 1)("precioventabruto") = TxtMoneda4.Text
            detPresupuestoVentas.Rows(nroLinea - 1)("precioventaneto") = precioNeto
            detPresupuestoVentas.Rows(nroLinea - 1)("precioventalista") = precioventalista
            detPresupuestoVentas.Rows(nroLinea - 1)("Exenta") = TxtMoneda5.Text
            detPresupuestoVentas.Rows(nroLinea - 1)("Gravada") = TxtMoneda6.Text
            detPresupuestoVentas.Rows(nroLinea - 1)("Iva") = iva
            detPresupuestoVentas.Rows(nroLinea - 1)("PorIva") = porIva
            detPresupuestoVentas.Rows(nroLinea - 1)("PorDesc") = porDesc
            detPresupuestoVentas.Rows(nroLinea - 1)("Descuento") = descuento
            detPresupuestoVentas.Rows(nroLinea - 1)("UltimoCosto") = TxtMoneda18.Text
            detPresupuestoVentas.Rows(nroLinea - 1)("Costopromedio") = costoPromedio
            detPresupuestoVentas.Rows(nroLinea - 1)("Eliminado") = 0
            detPresupuestoVentas.Rows(nroLinea - 1)("Porcencomi") = sentFuncion.Validar_Tabla("PORCENCOMI", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPresupuestoVentas.Rows(nroLinea - 1)("CodProducto") = sentFuncion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
            detPresupuestoVentas.Rows(nroLinea - 1)("CodMoneda") = sentFuncion.Validar_Tabla("CODMONEDA", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, CStr(Principal.EmpCodigo), True)
        End If
        ' Totals are recomputed after every insert or update so they stay in step with the table.
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Builds a read-only grid style with seven columns for the detail table. It replaces any style
    ''' already attached, so calling it again does not stack styles.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim estilo As New DataGridTableStyle
        estilo.MappingName = "detPresupuestoVentas"
        estilo.AlternatingBackColor = Color.LightGray
        estilo.AllowSorting = False

        Dim columna As New DataGridTextBoxColumn
        columna.MappingName = "Lin"
        columna.HeaderText = ""
        columna.Width = 25
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Codigo"
        columna.HeaderText = "Codigo"
        columna.Width = 90
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Descripcion"
        columna.HeaderText = "Descripción"
        columna.Width = 220
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Cantidad"
        columna.HeaderText = "Cantidad"
        columna.Width = 70
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Precioventabruto"
        columna.HeaderText = "Precio"
        columna.Width = 70
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Exenta"
        columna.HeaderText = "Exenta"
        columna.Width = 70
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Gravada"
        columna.HeaderText = "Gravada"
        columna.Width = 90
        estilo.GridColumnStyles.Add(columna)

        estilo.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(estilo)
    End Sub

    ''' <summary>
    ''' Same layout as MakeDataStyle, except the Exenta column uses ColorGrilla while the save
    ''' button is in a save mode.
    ''' </summary>
    Private Sub MakeDataStyleConColor()
        Dim estilo As New DataGridTableStyle
        estilo.MappingName = "detPresupuestoVentas"
        estilo.AlternatingBackColor = Color.LightGray
        estilo.AllowSorting = False

        Dim columna As New DataGridTextBoxColumn
        columna.MappingName = "Lin"
        columna.HeaderText = ""
        columna.Width = 25
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Codigo"
        columna.HeaderText = "Codigo"
        columna.Width = 90
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Descripcion"
        columna.HeaderText = "Descripción"
        columna.Width = 220
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Cantidad"
        columna.HeaderText = "Cantidad"
        columna.Width = 70
        estilo.GridColumnStyles.Add(columna)

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Precioventabruto"
        columna.HeaderText = "Precio"
        columna.Width = 70
        estilo.GridColumnStyles.Add(columna)

        ' These captions include the mnemonic marker "&". Because of Option Compare Text the match
        ' ignores case.
        If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&GrabarMod." Then
            columna = New ColorGrilla
            columna.MappingName = "Exenta"
            columna.HeaderText = "Exenta"
            columna.Width = 70
            estilo.GridColumnStyles.Add(columna)
        Else
            columna = New DataGridTextBoxColumn
            columna.MappingName = "Exenta"
            columna.HeaderText = "Exenta"
            columna.Width = 70
            estilo.GridColumnStyles.Add(columna)
        End If

        columna = New DataGridTextBoxColumn
        columna.MappingName = "Gravada"
        columna.HeaderText = "Gravada"
        columna.Width = 90
        estilo.GridColumnStyles.Add(columna)

        estilo.SelectionBackColor = Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(estilo)
    End Sub

    ''' <summary>
    ''' Clears the entry fields and returns the cursor to the product code box for the next line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Requires Linea to hold a valid 1-based row number. Loads that row into the entry fields and
    ''' sets EstadoDetalle to 2 so the next MakeDataSet overwrites it instead of appending.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = CStr(detPresupuestoVentas.Rows(Me.Linea - 1)("Codigo"))
        TextBox10.Text = CStr(detPresupuestoVentas.Rows(Me.Linea - 1)("Descripcion"))
        Dim cantidad As Decimal = CDec(detPresupuestoVentas.Rows(Me.Linea - 1)("Cantidad"))
        TxtMoneda3.Text = CStr(cantidad)
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        Dim precio As Decimal = CDec(detPresupuestoVentas.Rows(Me.Linea - 1)("Precioventabruto"))
        TxtMoneda4.Text = CStr(precio)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.Text = CStr(detPresupuestoVentas.Rows(Me.Linea - 1)("Exenta"))
        TxtMoneda6.Text = CStr(detPresupuestoVentas.Rows(Me.Linea - 1)("Gravada"))
        MakeTotales()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Checks run in order: empty code, zero quantity, zero price, positive exempt amount. Each
    ''' failure sets txtFocus to "nolimpia" so the focus handler stops without clearing the entry.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensaje("El codigo ingresado no existe")
            txtFocus.Text = "nolimpia"
            TextBox9.Focus()
        Else
            ' Empty quantity or price fields become 0, so CDbl does not fail on blank text and the
            ' zero checks below catch them.
            If TxtMoneda3.Text = "" Then TxtMoneda3.Text = CStr(0)
            If TxtMoneda4.Text = "" Then TxtMoneda4.Text = CStr(0)
            If CDbl(TxtMoneda3.Text) = 0 Then
                Mensaje("Ingrese la cantidad")
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
            ElseIf CDbl(TxtMoneda4.Text) = 0 Then
                Mensaje("Ingrese el Precio de venta")
                txtFocus.Text = "nolimpia"
                TxtMoneda4.Focus()
            ElseIf CDbl(TxtMoneda5.Text) > 0 Then
                Mensaje("No está permitido ingresar valores exentos de IVA...!!!")
                txtFocus.Text = "nolimpia"
                TextBox9.Focus()
            Else
                MakeDataSet()
                MakeDataStyleConColor()
                dgDetalle.DataSource = myDataSet.tables("detPresupuestoVentas")
                ' Once the quote has a row, the header groups and the client box are locked; the
                ' client decides the exemption lookup in MakeDataSet. An empty table unbinds the
                ' grid.
                If detPresupuestoVentas.Rows.Count > 0 Then
                    GroupBox2.Enabled = False
                    GroupBox7.Enabled = False
                    TextBox2.ReadOnly = True
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
                limpiarDetalle()
                ' Moves the grid cursor to the first column of the last row.
                Dim ultimaFila As Integer = detPresupuestoVentas.Rows.Count - 1
                Dim celda As New DataGridCell(ultimaFila, 0)
                dgDetalle.CurrentCell = celda
            End If
        End If
    End Sub

    ''' <summary>
    ''' When the text is "linea", it switches to "agregarNuevoDetalle()" before calling
    ''' agregarDetalle. On success the second block then clears the entry. On failure agregarDetalle
    ''' sets "nolimpia" and the early exit keeps the typed values.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then TextBox9.Focus()
    End Sub
End Class
End Namespace

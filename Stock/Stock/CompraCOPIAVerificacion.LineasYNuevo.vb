' Handles the detail lines of a purchase entry form: it loads a stored line from the detCompra
' table back into the edit controls, checks and appends new lines, and resets the whole form for a
' new purchase. The hidden txtFocus text box works as a command channel. Code writes "linea",
' "agregarNuevoDetalle()" or "nolimpia" into it and then gives it focus, and its GotFocus handler
' acts on that text. agregarDetalle rebuilds the grid binding, calls agregarNuevoDetalle and
' selects the last row. Nuevo rebuilds every grid's table and style and applies the default
' currency, cost center and expense type.
Imports System.Data
Namespace Stock
Partial Public Class CompraCOPIAVerificacion
    'Variable para Mostar Valor de la Linea de Tarjeta
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Linea is 1-based, so for example Linea = 3 reads row index 2. The five amount controls have
    ''' their bindings cleared before TextoSQL writes to them, so they show the plain values read
    ''' here. MakeTotales runs only after all five values are set.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Tag = detCompra.Rows(Linea - 1)("CodProducto")
        TextBox9.Text = detCompra.Rows(Linea - 1)("Codigo")
        TextBox10.Text = detCompra.Rows(Linea - 1)("Descripcion")
        CodigoLinea.Text = detCompra.Rows(Linea - 1)("CodLinea")
        TextBox35.Tag = detCompra.Rows(Linea - 1)("CodSucursal")
        TextBox35.Text = detCompra.Rows(Linea - 1)("NumSucursal")
        Dim cantidad As Decimal = detCompra.Rows(Linea - 1)("Cantidad")
        Dim costo As Decimal = detCompra.Rows(Linea - 1)("CostoBruto")
        Dim exenta As Decimal = detCompra.Rows(Linea - 1)("Exenta")
        Dim gravada As Decimal = detCompra.Rows(Linea - 1)("Gravada")
        Dim porcentajeprecio As Decimal = detCompra.Rows(Linea - 1)("porcendes")
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda34.DataBindings.Clear()
        TxtMoneda3.TextoSQL(cantidad)
        TxtMoneda4.TextoSQL(costo)

        TxtMoneda5.TextoSQL(exenta)
        TxtMoneda6.TextoSQL(gravada)
        TxtMoneda34.TextoSQL(porcentajeprecio)

        MakeTotales()

        TextBox9.Focus()
        EstadoDetalle = 2

    End Sub
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensajes("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        ' Blank amounts become 0 before the "= 0" tests below, because comparing an empty string
        ' with a number cannot convert "" and fails at run time.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If
        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If
        If TxtMoneda3.Text = 0 Then
            Mensajes("Ingrese la cantidad")
            ' Replacing the command text means a later focus on txtFocus only returns to the
            ' product code, so no new line is started over the failed entry.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If
        If TxtMoneda4.Text = 0 Then
            Mensajes("Ingrese el Costo")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' These three amount fields get the same blank-to-0 default before the dataset is rebuilt.
        If TxtMoneda25.Text = "" Then
            TxtMoneda25.Text = 0
        End If

        If TxtMoneda28.Text = "" Then
            TxtMoneda28.Text = 0
        End If
        If TxtMoneda12.Text = "" Then
            TxtMoneda12.Text = 0
        End If
        MakeDataSet()
        MakeDataStyle()
        dgDetalle.DataSource = myDataSet.Tables("detCompra")

        ' Once the table has rows, GroupBox2 is locked. With no rows, the grid is fully unbound.
        If detCompra.Rows.Count > 0 Then
            GroupBox2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ' The quantity and product code are kept in class fields before agregarNuevoDetalle runs.
        CantidadAux = TxtMoneda3.Text
        CodigoProducto = TextBox9.Tag
        Dim row As Integer
        Dim tCell As DataGridCell

        agregarNuevoDetalle()
        ' The cursor moves to column 0 of the last row. With 5 rows, for example, that is row 4.
        row = detCompra.Rows.Count - 1
        tCell = New DataGridCell(row, 0)
        dgDetalle.CurrentCell = tCell

        ' Line codes are compared with Val, so leading zeros and surrounding spaces do not matter.
        ' The card panel is skipped for the CARGAEXPRES product. The three checks are separate
        ' Ifs, so a code equal to more than one constant opens more than one panel.
        If Val(CodigoLinea.Text.Trim) = Val(CodLinea) And TextBox9.Tag <> CARGAEXPRES Then
            Mensajes("Estas Ingresando la Linea Tarjeta...")
            DeshabilitarPaneles()
            Panel6.Visible = True
            TextBox5.Text = ""
            TextBox20.Text = ""
            TextBox5.Enabled = True
            TextBox20.Enabled = True
            TextBox5.Focus()
        End If
        If Val(CodigoLinea.Text.Trim) = Val(CodLineaDsn) Then
            Mensajes("Estas Ingresando la Linea Aparatos")
            DeshabilitarPaneles()
            Panel7.Visible = True
            TextBox21.Text = ""
            TextBox21.Enabled = True
            TextBox21.Focus()
        End If
        If Val(CodigoLinea.Text.Trim) = Val(CodLineaSimCard) Then
            Mensajes("Estas Ingresando la Linea SIMCARD")
            DeshabilitarPaneles()
            Panel8.Visible = True
            TextBox22.Text = ""
            TextBox22.Enabled = True
            TextBox22.Focus()

        End If

    End Sub
    'ayuda a habilitar los numeros decimales

    Public Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        ' Keeps only the characters found in ValidChars, in their original order. For example,
        ' "1a2.5" with "0123456789." gives "12.5". If text is empty or nothing matches, Validated
        ' is never assigned and the function returns Nothing.
        Dim Validated As String
        Dim i As Integer
        If Len(text) > 0 Then
            For i = 1 To Len(text)
                If InStr(ValidChars, Mid(text, i, 1)) <> 0 Then
                    Validated = Validated & Mid(text, i, 1)
                End If
            Next
        End If
        Return Validated
    End Function
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        ' Writing the command and then focusing txtFocus lets the GotFocus handler start the new
        ' line.
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus

        ' The text is reset before agregarDetalle runs, so a failed check inside it can replace
        ' the text with "nolimpia" and stop here. On success the text stays
        ' "agregarNuevoDetalle()". Because the next block is a separate If, it then also runs.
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

        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Draws a frame from six line controls around control a, which is late-bound as Object. For
    ''' example, with a at (100,50), width 80 and height 20: Linea1 sits at (98,25) and is 3x45.
    ''' Linea2 sits at (98,69) and is 84x3. Linea3 sits at (179,48) and is 3x22. Linea4 sits at
    ''' (164,48) and is 15x3. Linea5 sits at (162,25) and is 3x25. Linea6 sits at (98,25) and is
    ''' 64x3.
    ''' </summary>
    Public Sub MoverLinea(ByVal a As Object, ByVal Mostrar As Boolean)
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
        Linea1.SetBounds(a.Location.X - 2, a.Location.Y - 25, 3, 45)
        Linea2.SetBounds(a.Location.X - 2, a.Location.Y + 19, a.Width + 4, 3)
        Linea3.SetBounds(a.Location.X + a.Width - 1, a.Location.Y - 2, 3, a.Height + 2)
        Linea4.SetBounds(a.Location.X + a.Width - 16, a.Location.Y - 2, 15, 3)
        Linea5.SetBounds(a.Location.X + a.Width - 18, a.Location.Y - 25, 3, 25)
        Linea6.SetBounds(a.Location.X - 2, a.Location.Y - 25, a.Width - 16, 3)

    End Sub
    Private Sub Nuevo()
        limpiar()
        DesHabilitarShow()
        ' Today's date is filled in only when the date field is blank after limpiar.
        If Fecha1.FechaCadena = "" Then
            Fecha1.Text = Now.ToShortDateString
        End If
        ' For each grid, the table is built and its style made, then the styles and source are
        ' cleared so the grid starts out empty.
        MakeTable()
        MakeDataStyle()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        MakeTableFpago()
        MakeDataStylePaganza()
        DgCuotas.TableStyles.Clear()
        DgCuotas.DataSource = Nothing
        MakeTableOrdenCompra()
        MakeDataStyleOrdenCompra()
        dgOrdenCompra.TableStyles.Clear()
        dgOrdenCompra.DataSource = Nothing
        MakeTableGastoCompra()
        MakeDataStyleGastoCompra()
        dgGastoCompra.TableStyles.Clear()
        dgGastoCompra.DataSource = Nothing
        MakeTablePorcentajePrecio()
        MakeDataStylePorcentajePrecio()
        dgPorcentajePrecio.TableStyles.Clear()
        dgPorcentajePrecio.DataSource = Nothing
        MakeTableTarjeta()
        dgTarjeta.DataSource = Nothing

        MonedaPredeterminada()
        MonedaPredeterminadaGasto()
        PorcentajePredeterminado()
        ' Priming the command texts means the first focus on txtFocus or textfocus2 starts a new
        ' detail line or a new installment.
        txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""

        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        TxtMoneda11.Text = ""
        TxtMoneda12.Text = ""

        Label19.Text = ""
        Label20.Text = ""
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar"
        decimalmoneda()
        ' Takes the highest cost-center code for the branch in TextBox8.Tag and looks up its
        ' number and description. If the result is 0, the default cost center is used instead.
        TextBox12.Tag = funcion.Maximo("CODCENTRO", "CENTROCOSTO WHERE CODSUCURSAL = " & Val(TextBox8.Tag) & " ")
        If Val(TextBox12.Tag) <> 0 Then
            TextBox12.Text = funcion.Descripcion_Tabla("NUMCENTRO", "CENTROCOSTO", "CODCENTRO", Val(TextBox12.Tag), EmpCodigo)
            Label32.Text = funcion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "CODCENTRO", Val(TextBox12.Tag), EmpCodigo)
        Else
            CentroCostoPredeterminado()

        End If
        tipogastodetPredeterminado()

        cmdCargarOrdenesCompra.Text = "Cargar Ordenes de Compra(F5)"
        cmdCargarGastosCompras.Text = "Cargar Gastos de Compra(F6)"
        cmdCargarPorcentajePrecio.Text = "Cargar Porcentaje de Precio(F7)"
        Label62.Text = UsuDescripcion

        TextBox8.Focus()


    End Sub
    ''' <summary>
    ''' Binds the cost-center controls to the "Table" table of the DataSet from
    ''' funcion.Predeterminado. Any exception is swallowed. The Finally check runs either way, so
    ''' the user is warned whenever no value ended up in TextBox12.
    ''' </summary>
    Private Sub CentroCostoPredeterminado()
        Try
            Dim dPred As New DataSet
            dPred = funcion.Predeterminado("CODCENTRO", "NUMCENTRO", "DESCENTRO", "CENTROCOSTO", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Clear()
            Label32.DataBindings.Clear()
            Label32.DataBindings.Add(New Binding("Text", dPred, "Table.DESCENTRO"))
            TextBox12.DataBindings.Add(New Binding("Text", dPred, "Table.NUMCENTRO"))
            TextBox12.DataBindings.Add(New Binding("Tag", dPred, "Table.CODCENTRO"))
        Catch
        Finally
            If TextBox12.Text = "" Then Mensajes("No existe un centro de costo predeterminado, por favor ingrese uno")
        End Try

    End Sub
    ''' <summary>
    ''' Works the same way as CentroCostoPredeterminado, but for the detailed expense type, and
    ''' reads the PREDETERMINADO column.
    ''' </summary>
    Private Sub tipogastodetPredeterminado()
        Try
            Dim dPred As New DataSet
            dPred = funcion.Predeterminado("CODTIPOGASTODET", "NUMTIPOGASTODET", "DESTIPOGASTODET", "TIPOGASTODET", EmpCodigo, "PREDETERMINADO")
            TextBox11.DataBindings.Clear()
            Label35.DataBindings.Clear()
            Label35.DataBindings.Add(New Binding("Text", dPred, "Table.DESTIPOGASTODET"))
            TextBox11.DataBindings.Add(New Binding("Text", dPred, "Table.NUMTIPOGASTODET"))
            TextBox11.DataBindings.Add(New Binding("Tag", dPred, "Table.CODTIPOGASTODET"))
        Catch
        Finally
            If TextBox11.Text = "" Then Mensajes("No existe un tipo de gasto predeterminado, por favor ingrese uno")
        End Try
    End Sub
End Class
End Namespace

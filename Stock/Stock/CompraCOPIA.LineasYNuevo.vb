' Handles the line-entry side of a purchase form: it loads a stored detail row into the input
' controls, checks and adds a new line, outlines a control with six marker lines, and resets the
' whole form for a new purchase with default cost center and expense type. The form-level table
' detCompra, the 1-based index Linea and EstadoDetalle are shared between loading and adding
' lines. txtFocus.Text acts as a pending command: callers set it, then give txtFocus focus so its
' GotFocus handler runs the command. Nuevo seeds that command, and the default lookups bind their
' controls to the first row returned.
Imports BD.AccesoBD
Imports Funcion.Funciones
Imports Reportes.Documento_Reporte
Imports System.IO.StringReader
Imports System.IO.FileStream
Imports System.Data.SqlClient
Imports System.Management


Namespace Stock
Partial Public Class CompraCOPIA
    Inherits System.Windows.Forms.Form


#Region "Crear Detalle"
    '*********************************************************************
    'Cargar Linea
    '*********************************************************************
    Private Sub CargarLinea()

        ' Linea is 1-based, so Linea 1 reads row 0. Each control's Tag keeps the internal key and
        ' its Text keeps the visible code.
        TextBox9.Tag = detCompra.Rows(Linea - 1).Item("CodProducto")
        TextBox9.Text = detCompra.Rows(Linea - 1).Item("Codigo")
        TextBox10.Text = detCompra.Rows(Linea - 1).Item("Descripcion")
        Me.CodigoLinea.Text = detCompra.Rows(Linea - 1).Item("CodLinea")
        TextBox35.Tag = detCompra.Rows(Linea - 1).Item("CodSucursal")
        TextBox35.Text = detCompra.Rows(Linea - 1).Item("NumSucursal")
        Fecha3.Text = detCompra.Rows(Linea - 1).Item("Vencimiento")
        TextBox29.Text = detCompra.Rows(Linea - 1).Item("Lote")

        Dim Cantidad, Costo, Iva10, Iva5, Descuento As Decimal

        Cantidad = detCompra.Rows(Linea - 1).Item("Cantidad")
        Costo = detCompra.Rows(Linea - 1).Item("CostoBruto")
        ' Iva10 is read from the Exenta column and Iva5 from the Gravada column.
        Iva10 = detCompra.Rows(Linea - 1).Item("Exenta")
        Iva5 = detCompra.Rows(Linea - 1).Item("Gravada")
        Descuento = detCompra.Rows(Linea - 1).Item("porcendes")

        ' The bindings are cleared first so that no earlier data source pushes its own value back
        ' over the amounts written below.
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda34.DataBindings.Clear()
        TxtMoneda3.TextoSQL(Cantidad)
        TxtMoneda4.TextoSQL(Costo)
        TxtMoneda5.TextoSQL(Iva10)
        TxtMoneda6.TextoSQL(Iva5)
        TxtMoneda34.TextoSQL(Descuento)

        ' MakeTotales runs only after all five amounts are set, so it sees the loaded line and not
        ' the previous one.
        MakeTotales()

        TextBox9.Focus()

        ' EstadoDetalle is left at 2 once a stored row has been copied into the inputs.
        EstadoDetalle = 2
    End Sub
#End Region

#Region "Detalle de Compra"

#Region "Crear Detalle"

    '*********************************************************************
    'Agregar Detalle 2
    '*********************************************************************
    Public Sub agregarDetalle()
        ' Only the visible code is checked here; the Tag is converted with CLng further down, so
        ' it has to hold a number by then.
        If TextBox9.Text = "" Then
            Mensajes("El codigo ingresado no existe")
            TextBox9.Focus()
            Exit Sub
        End If

        ' A blank quantity or cost becomes 0 so that CDbl below does not fail on an empty string.
        ' The zero check then rejects it: blank quantity gives "0", then 0, then the "Ingrese la
        ' cantidad" message.
        If TxtMoneda3.Text = "" Then
            TxtMoneda3.Text = 0
        End If

        If TxtMoneda4.Text = "" Then
            TxtMoneda4.Text = 0
        End If

        If CDbl(Me.TxtMoneda3.Text) = 0 Then
            Mensajes("Ingrese la cantidad")
            ' "nolimpia" tells txtFocus_GotFocus to stop after this call returns, so the rejected
            ' values stay in the inputs.
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Exit Sub
        End If

        If CDbl(Me.TxtMoneda4.Text) = 0 Then
            Mensajes("Ingrese el Costo")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Exit Sub
        End If

        ' The other three amount fields get the same blank-to-0 default before the data set is
        ' rebuilt.
        If TxtMoneda25.Text = "" Then
            Me.TxtMoneda25.Text = 0
        End If

        If TxtMoneda28.Text = "" Then
            Me.TxtMoneda28.Text = 0
        End If

        If TxtMoneda12.Text = "" Then
            Me.TxtMoneda12.Text = 0
        End If

        MakeDataSet()
        MakeDataStyle()
        Me.dgDetalle.DataSource = Me.myDataSet.Tables("detCompra")

        ' The row count is read before agregarNuevoDetalle adds anything. When rows already exist,
        ' GroupBox2 is locked; when there are none, the grid is left unbound.
        If detCompra.Rows.Count > 0 Then
            GroupBox2.Enabled = False
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If


        ' Quantity and product key are stored in form-level fields before agregarNuevoDetalle
        ' runs.
        CantidadAux = CDec(TxtMoneda3.Text)
        CodigoProducto = CLng(TextBox9.Tag)

        agregarNuevoDetalle()
        Dim row As Integer
        ' Moves the grid cursor to the last row, first column; with three rows that is cell (2,
        ' 0).
        row = detCompra.Rows.Count - 1
        Dim cell As DataGridCell
        cell = New DataGridCell(row, 0)
        dgDetalle.CurrentCell = cell

        ' Controlar aqui los codigos de linea 
        If Val(CodigoLinea.Text.Trim) = Val(CodLinea) And TextBox9.Tag <> Principal.CARGAEXPRES Then
            ' Val makes " 12" and "12" compare equal and turns non-numeric text into 0. The
            ' product whose Tag equals Principal.CARGAEXPRES skips this panel.
            Mensajes("Estas Ingresando la Linea Tarjeta...")
            DeshabilitarPaneles()
            Panel6.Visible = True
            TextBox5.Text = ""
            TextBox20.Text = ""

            TextBox5.Enabled = True
            TextBox20.Enabled = True
            TextBox5.Focus()
        End If

        ' These checks are separate Ifs, not ElseIf, so a code matching several line constants
        ' opens several panels and the last Focus wins.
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

    '*********************************************************************
    'Filtro Cadena para Remover Caracteres
    '*********************************************************************
    Public Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        ' Keeps only the characters found in ValidChars, in their original order. For example,
        ' "12-34" with ValidChars "0123456789" gives "1234". If nothing is kept, the result stays
        ' Nothing.
        Dim i As Integer
        Dim j As Integer

        FilterString = Nothing
        j = Len(text)
        For i = 1 To j
            ' InStr returns the 1-based position or 0, and any nonzero position counts as True.
            If InStr(ValidChars, Mid(text, i, 1)) Then
                FilterString = FilterString & Mid(text, i, 1)
            End If
        Next
    End Function

#End Region

    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Only records the command; the GotFocus handler runs it once focus arrives.
        Me.txtFocus.Text = "agregarNuevoDetalle()"

        Me.txtFocus.Focus()
    End Sub
    ''' <summary>
    ''' txtFocus.Text works as a pending command. "linea" adds the entered line,
    ''' "agregarNuevoDetalle()" starts a new one, and "nolimpia", set on a rejected entry, only
    ''' returns to the product code.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            ' The command is replaced before agregarDetalle runs. Unless that call sets
            ' "nolimpia", the text is still "agregarNuevoDetalle()", so the next block also runs.
            Me.txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If Me.txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox9.Focus()
        End If

        ' "nolimpia" stays in txtFocus; this branch only returns focus to the product code.
        If txtFocus.Text = "nolimpia" Then

            TextBox9.Focus()
        End If

    End Sub

#End Region

#Region "Mover Linea"

    Public Sub MoverLinea(ByVal Objeto As Object, ByVal Mostrar As Boolean)
        ' The six markers are raised above the other controls so they are not hidden.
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

        ' Objeto is late-bound and must expose Location, Width and Height. For a control at (100,
        ' 50) that is 80 wide, Linea1 is 3×45 at (98, 25), Linea2 is 84 wide at y 69, Linea4 is 15
        ' wide at (164, 48), Linea5 is 3×25 at (162, 25) and Linea6 is 64 wide at (98, 25).
        Linea1.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, 3, 45)

        Linea2.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y + 19, Objeto.Width + 4, 3)

        Linea3.SetBounds(Objeto.Location.X + Objeto.Width() - 1, Objeto.Location.Y - 2, 3, Objeto.Height() + 2)

        Linea4.SetBounds(Objeto.Location.X + Objeto.Width() - 16, Objeto.Location.Y - 2, 15, 3)

        Linea5.SetBounds(Objeto.Location.X + Objeto.Width() - 18, Objeto.Location.Y - 25, 3, 25)

        Linea6.SetBounds(Objeto.Location.X - 2, Objeto.Location.Y - 25, Objeto.Width() - 16, 3)

    End Sub

#End Region

#Region "Nuevo"


    Private Sub Nuevo()
        limpiar()
        DesHabilitarShow()

        ' A date already entered is kept; only an empty one gets today's short date.
        If Me.Fecha1.FechaCadena = "" Then
            Me.Fecha1.Text = Now.ToShortDateString()
        End If

        ' Each grid gets its table and style built, then its styles cleared and its source
        ' removed, so every grid starts empty. The card grid only has its table built.
        MakeTable()
        MakeDataStyle()
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.DataSource = Nothing
        MakeTableFpago()
        MakeDataStylePaganza()
        Me.DgCuotas.TableStyles.Clear()
        Me.DgCuotas.DataSource = Nothing

        MakeTableOrdenCompra()
        MakeDataStyleOrdenCompra()
        Me.dgOrdenCompra.TableStyles.Clear()
        Me.dgOrdenCompra.DataSource = Nothing

        MakeTableGastoCompra()
        MakeDataStyleGastoCompra()
        Me.dgGastoCompra.TableStyles.Clear()
        Me.dgGastoCompra.DataSource = Nothing

        MakeTablePorcentajePrecio()
        MakeDataStylePorcentajePrecio()
        Me.dgPorcentajePrecio.TableStyles.Clear()
        Me.dgPorcentajePrecio.DataSource = Nothing
        MakeTableTarjeta()

        Me.dgTarjeta.DataSource = Nothing

        MonedaPredeterminada()
        MonedaPredeterminadaGasto()
        PorcentajePredeterminado()

        ' Seeds the pending commands so that the first focus on txtFocus starts a fresh line.
        Me.txtFocus.Text = "agregarNuevoDetalle()"
        textfocus2.Text = "agregarcuotas()"
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TxtMoneda7.Text = ""
        Me.TxtMoneda8.Text = ""
        Me.TxtMoneda9.Text = ""
        Me.TxtMoneda10.Text = ""
        Me.TxtMoneda11.Text = ""
        Me.TxtMoneda12.Text = ""
        Me.Label19.Text = ""
        Me.Label20.Text = ""
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        decimalmoneda()

        ' Val forces the branch key to a number, so the filter reads like "WHERE CODSUCURSAL = 5".
        ' A non-numeric Tag gives 0.
        TextBox12.Tag = Principal.funcion.Maximo("CODCENTRO", "CENTROCOSTO" & " " & "WHERE CODSUCURSAL = " & Val(Me.TextBox8.Tag) & " ")

        ' A nonzero key fills the number and description from CENTROCOSTO; 0 falls back to the
        ' predeterminado lookup.
        If Val(TextBox12.Tag) <> 0 Then

            TextBox12.Text = Principal.funcion.Descripcion_Tabla("NUMCENTRO", "CENTROCOSTO", "CODCENTRO", Val(Me.TextBox12.Tag), Principal.EmpCodigo)
            Label32.Text = Principal.funcion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "CODCENTRO", Val(Me.TextBox12.Tag), Principal.EmpCodigo)


        Else
            CentroCostoPredeterminado()
        End If

        tipogastodetPredeterminado()
        Me.cmdCargarOrdenesCompra.Text = "Cargar Ordenes de Compra(F5)"
        Me.cmdCargarGastosCompras.Text = "Cargar Gastos de Compra(F6)"
        Me.cmdCargarPorcentajePrecio.Text = "Cargar Porcentaje de Precio(F7)"
        Label62.Text = Principal.UsuDescripcion
        Me.TextBox8.Focus()
    End Sub
#End Region

#Region "CentroCostoPredeterminado"

    Private Sub CentroCostoPredeterminado()

        Try
            'Inicializamos Variables
            Dim DtsPredeterminado As New DataSet
            DtsPredeterminado = Principal.funcion.Predeterminado("CODCENTRO", "NUMCENTRO", "DESCENTRO", "CENTROCOSTO", Principal.EmpCodigo, "PRIORIDAD")
            ' Bindings are cleared first because binding the same property twice raises an
            ' exception. "Table" is the default name of the first filled table, and the controls
            ' show its current row, which starts as the first row.
            TextBox12.DataBindings.Clear()
            Label32.DataBindings.Clear()

            Label32.DataBindings.Add(New System.Windows.Forms.Binding("Text", DtsPredeterminado, "Table.DESCENTRO"))
            TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Text", DtsPredeterminado, "Table.NUMCENTRO"))

            TextBox12.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DtsPredeterminado, "Table.CODCENTRO"))

        Catch
        Finally

            If TextBox12.Text = "" Then
                Mensajes("No existe un centro de costo predeterminado, por favor ingrese uno")
            End If

        End Try
    End Sub


#End Region

#Region "tipogastodetPredeterminado"

    Private Sub tipogastodetPredeterminado()

        Try
            'Inicializamos Variables
            Dim DtsPredeterminado As New DataSet
            ' Same pattern as the cost center lookup, except the last argument passed is
            ' "PREDETERMINADO" instead of "PRIORIDAD".
            DtsPredeterminado = Principal.funcion.Predeterminado("CODTIPOGASTODET", "NUMTIPOGASTODET", "DESTIPOGASTODET", "TIPOGASTODET", Principal.EmpCodigo, "PREDETERMINADO")
            TextBox11.DataBindings.Clear()
            Label35.DataBindings.Clear()

            Label35.DataBindings.Add(New System.Windows.Forms.Binding("Text", DtsPredeterminado, "Table.DESTIPOGASTODET"))
            TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", DtsPredeterminado, "Table.NUMTIPOGASTODET"))

            TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DtsPredeterminado, "Table.CODTIPOGASTODET"))

        Catch
        Finally

            ' Because the Catch is empty, this message is also the only sign that the lookup
            ' failed.
            If TextBox11.Text = "" Then
                Mensajes("No existe un tipo de gasto predeterminado, por favor ingrese uno")
            End If

        End Try
    End Sub

#End Region


End Class
End Namespace

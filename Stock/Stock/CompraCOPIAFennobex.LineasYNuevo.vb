' Handles line entry and reset for a purchase form. A hidden box, txtFocus, holds a command
' string, and its GotFocus handler runs the action that string names. agregarDetalle checks the
' current line, adds it to detCompra and may open an extra-data panel. When a check fails it
' writes "nolimpia" into txtFocus so the handler stops before sending focus back to the product
' code. CargarLinea loads one detCompra row back into the editing controls. Nuevo rebuilds every
' grid's table and restores defaults such as cost center and expense type.
Imports System.Math
Imports System.IO.FileStream
Imports System.Data.Odbc
Imports System.Object
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine


Namespace Stock
Partial Public Class CompraCOPIAFennobex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Linea counts from 1, so Linea = 1 reads row 0. Each amount is read as Decimal before any
    ''' control changes.
    ''' </summary>
    Private Sub CargarLinea()
        Me.TextBox9.Tag = Me.detCompra.Rows(Me.Linea - 1).Item("CodProducto")
        Me.TextBox9.Text = Me.detCompra.Rows(Me.Linea - 1).Item("Codigo")
        Me.TextBox10.Text = Me.detCompra.Rows(Me.Linea - 1).Item("Descripcion")

        Me.CodigoLinea.Text = Me.detCompra.Rows(Me.Linea - 1).Item("CodLinea")

        Me.TextBox35.Tag = Me.detCompra.Rows(Me.Linea - 1).Item("CodSucursal")
        Me.TextBox35.Text = Me.detCompra.Rows(Me.Linea - 1).Item("NumSucursal")

        Dim Cant As Decimal = Me.detCompra.Rows(Me.Linea - 1).Item("Cantidad")
        Dim costoBruto As Decimal = Me.detCompra.Rows(Me.Linea - 1).Item("CostoBruto")
        Dim Exenta As Decimal = Me.detCompra.Rows(Me.Linea - 1).Item("Exenta")
        Dim Gravada As Decimal = Me.detCompra.Rows(Me.Linea - 1).Item("Gravada")
        Dim PorcenDesc As Decimal = Me.detCompra.Rows(Me.Linea - 1).Item("porcendes")
        ' Bindings are cleared first so each control shows the value passed to TextoSQL and not a
        ' value from a bound source.
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda34.DataBindings.Clear()

        Me.TxtMoneda3.TextoSQL(Cant)
        Me.TxtMoneda4.TextoSQL(costoBruto)
        Me.TxtMoneda5.TextoSQL(Exenta)
        Me.TxtMoneda6.TextoSQL(Gravada)
        Me.TxtMoneda34.TextoSQL(PorcenDesc)

        ' Runs after all five amounts are set, so the totals use this row's values. EstadoDetalle
        ' is set to 2 only here.
        Me.MakeTotales()
        Me.TextBox9.Focus()
        Me.EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Checks run in this order: product code, then quantity, then cost. The first failure shows a
    ''' message, moves focus to its field and stops, so nothing is added.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text = "" Then
            Mensajes("El codigo ingresado no existe")
            Me.TextBox9.Focus()
            Exit Sub
        End If
        ' Empty amounts become 0 first, because comparing "" with 0 in VB converts the string to a
        ' number and throws.
        If Me.TxtMoneda3.Text = "" Then Me.TxtMoneda3.Text = 0
        If Me.TxtMoneda4.Text = "" Then Me.TxtMoneda4.Text = 0
        If Me.TxtMoneda3.Text = 0 Then
            Mensajes("Ingrese la cantidad")
            ' Tells txtFocus_GotFocus to exit right after this call, so focus stays on the field
            ' that needs fixing.
            txtFocus.Text = "nolimpia"
            Me.TxtMoneda3.Focus()
            Exit Sub
        End If
        If Me.TxtMoneda4.Text = 0 Then
            Mensajes("Ingrese el Costo")
            txtFocus.Text = "nolimpia"
            Me.TxtMoneda4.Focus()
            Exit Sub
        End If

        ' These amounts are set to 0 before the line is added, so later steps never see them
        ' empty.
        If Me.TxtMoneda25.Text = "" Then Me.TxtMoneda25.Text = 0
        If Me.TxtMoneda28.Text = "" Then Me.TxtMoneda28.Text = 0
        If Me.TxtMoneda12.Text = "" Then Me.TxtMoneda12.Text = 0
        MakeDataSet()
        MakeDataStyle()
        Me.dgDetalle.DataSource = Me.myDataSet.Tables("detCompra")
        ' The grid stays bound only while detCompra has rows. GroupBox2 is locked once at least
        ' one line exists. With no rows the grid's styles and source are cleared.
        If Me.detCompra.Rows.Count > 0 Then
            Me.GroupBox2.Enabled = False
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If
        ' Quantity and product key are saved before agregarNuevoDetalle runs; Nuevo2_Click also
        ' reaches that routine.
        CantidadAux = CDec(Me.TxtMoneda3.Text)
        CodigoProducto = CLng(Me.TextBox9.Tag)
        agregarNuevoDetalle()
        ' Selects the newest row. With 3 rows the cell is (2, 0).
        Dim pos As New DataGridCell(Me.detCompra.Rows.Count - 1, 0)
        dgDetalle.CurrentCell = pos


        ' Val makes "05" match 5. The card-line check is skipped when the product equals
        ' Principal.CARGAEXPRES. The three checks are separate Ifs, so each matching code opens
        ' its own panel.
        If (Val(Me.CodigoLinea.Text.Trim) = Val(Me.CodLinea)) And (Me.TextBox9.Tag <> Principal.CARGAEXPRES) Then
            Mensajes("Estas Ingresando la Linea Tarjeta...")
            Me.DeshabilitarPaneles()
            Me.Panel6.Visible = True
            Me.TextBox5.Text = ""
            Me.TextBox20.Text = ""
            Me.TextBox5.Enabled = True
            Me.TextBox20.Enabled = True
            Me.TextBox5.Focus()
        End If
        If (Val(Me.CodigoLinea.Text.Trim) = Val(Me.CodLineaDsn)) Then
            Mensajes("Estas Ingresando la Linea Aparatos")
            Me.DeshabilitarPaneles()
            Me.Panel7.Visible = True
            Me.TextBox21.Text = ""

            Me.TextBox21.Enabled = True
            Me.TextBox21.Focus()
        End If
        If (Val(Me.CodigoLinea.Text.Trim) = Val(Me.CodLineaSimCard)) Then
            Mensajes("Estas Ingresando la Linea SIMCARD")
            Me.DeshabilitarPaneles()
            Me.Panel8.Visible = True
            Me.TextBox22.Text = ""

            Me.TextBox22.Enabled = True
            Me.TextBox22.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Keeps the characters of text that appear in ValidChars, in order. Mid is 1-based. Example:
    ''' "a1-2" with "0123456789" gives "12". If nothing matches, the result is Nothing.
    ''' </summary>
    Public Shared Function FilterString(ByRef text As String, ByRef ValidChars As String) As String
        Dim i As Integer
        For i = 1 To Len(text)
            If InStr(ValidChars, Mid(text, i, 1)) Then
                FilterString = FilterString & Mid(text, i, 1)
            End If
        Next i
    End Function

    ''' <summary>
    ''' Does not add the line itself. It stores the command and moves focus, and the GotFocus
    ''' handler then does the work.
    ''' </summary>
    Private Sub Nuevo2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "agregarNuevoDetalle()"
        txtFocus.Focus()
    End Sub

    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        ' The command is changed before agregarDetalle is called. When that call succeeds the text
        ' is still "agregarNuevoDetalle()", so the next If also runs.
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"

            Me.agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            Me.TextBox9.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            Me.TextBox9.Focus()
        End If

        ' A leftover "nolimpia" only sends focus back to the product code the next time focus
        ' arrives here.
        If txtFocus.Text = "nolimpia" Then
            Me.TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Places six thin controls around ctl as a frame. ctl is late-bound, so it needs Location,
    ''' Width and Height. Example: ctl at (100,50) with width 80 puts Linea2 at (98,69) with size
    ''' 84×3, and Linea1 at (98,25) with size 3×45.
    ''' </summary>
    Public Sub MoverLinea(ByVal ctl As Object, ByVal Mostrar As Boolean)
        Linea1.BringToFront()
        Linea2.BringToFront()
        Linea3.BringToFront()
        Linea4.BringToFront()
        Linea5.BringToFront()
        Linea6.BringToFront()

        Me.Linea1.Visible = Mostrar
        Me.Linea2.Visible = Mostrar
        Me.Linea3.Visible = Mostrar
        Me.Linea4.Visible = Mostrar
        Me.Linea5.Visible = Mostrar
        Me.Linea6.Visible = Mostrar
        Me.Linea1.SetBounds(ctl.Location.X - 2, ctl.Location.Y - 25, 3, 45)
        Me.Linea2.SetBounds(ctl.Location.X - 2, ctl.Location.Y + 19, ctl.Width + 4, 3)
        Me.Linea3.SetBounds(ctl.Location.X + ctl.Width - 1, ctl.Location.Y - 2, 3, ctl.Height + 2)
        Me.Linea4.SetBounds(ctl.Location.X + ctl.Width - 16, ctl.Location.Y - 2, 15, 3)
        Me.Linea5.SetBounds(ctl.Location.X + ctl.Width - 18, ctl.Location.Y - 25, 3, 25)
        Me.Linea6.SetBounds(ctl.Location.X - 2, ctl.Location.Y - 25, ctl.Width - 16, 3)

    End Sub


    ''' <summary>
    ''' For each grid, the table and style are built, then the grid's styles and source are cleared,
    ''' so every grid starts empty.
    ''' </summary>
    Private Sub Nuevo()
        limpiar()
        DesHabilitarShow()
        ' Today's date is filled in only when no date is set, so a date already entered is kept.
        If Fecha1.FechaCadena = "" Then
            Fecha1.Text = Now.ToShortDateString
        End If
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
        Me.txtFocus.Text = "agregarNuevoDetalle()"
        Me.textfocus2.Text = "agregarcuotas()"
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
        Me.decimalmoneda()
        ' Takes the highest cost center for the branch in TextBox8.Tag. Val of an empty Tag is 0,
        ' which leads to the default cost center instead.
        TextBox12.Tag = funcion.Maximo("CODCENTRO", "CENTROCOSTO WHERE CODSUCURSAL = " & Val(TextBox8.Tag) & " ")
        If Val(Me.TextBox12.Tag) <> 0 Then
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
    ''' Binds to columns of the table "Table" in the returned DataSet. Any error is swallowed.
    ''' </summary>
    Private Sub CentroCostoPredeterminado()
        Try
            Dim datos As DataSet = New DataSet

            datos = funcion.Predeterminado("CODCENTRO", "NUMCENTRO", "DESCENTRO", "CENTROCOSTO", EmpCodigo, "PRIORIDAD")
            TextBox12.DataBindings.Clear()
            Label32.DataBindings.Clear()
            Label32.DataBindings.Add(New Binding("Text", datos, "Table.DESCENTRO"))
            TextBox12.DataBindings.Add(New Binding("Text", datos, "Table.NUMCENTRO"))
            TextBox12.DataBindings.Add(New Binding("Tag", datos, "Table.CODCENTRO"))
        Catch
        Finally
            ' Finally runs whether or not the query failed, so an empty TextBox12 always gives the
            ' warning.
            If Me.TextBox12.Text = "" Then Mensajes("No existe un centro de costo predeterminado, por favor ingrese uno")
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as the cost center, with expense-type columns and the PREDETERMINADO column.
    ''' Errors are swallowed, and the warning appears when TextBox11 ends up empty.
    ''' </summary>
    Private Sub tipogastodetPredeterminado()
        Try
            Dim datos As DataSet = New DataSet

            datos = funcion.Predeterminado("CODTIPOGASTODET", "NUMTIPOGASTODET", "DESTIPOGASTODET", "TIPOGASTODET", EmpCodigo, "PREDETERMINADO")
            TextBox11.DataBindings.Clear()
            Label35.DataBindings.Clear()
            Label35.DataBindings.Add(New Binding("Text", datos, "Table.DESTIPOGASTODET"))
            TextBox11.DataBindings.Add(New Binding("Text", datos, "Table.NUMTIPOGASTODET"))
            TextBox11.DataBindings.Add(New Binding("Tag", datos, "Table.CODTIPOGASTODET"))
        Catch
        Finally
            If Me.TextBox11.Text = "" Then Mensajes("No existe un tipo de gasto predeterminado, por favor ingrese uno")
        End Try
    End Sub
End Class
End Namespace

' Keeps the detail lines of a stock transfer being edited, and switches the form's controls
' between browsing and editing. limpiar empties every field, grid and Estado counter and rebuilds
' the line tables. agregarDetalle validates the item entry fields, calls MakeDataSet to append or
' overwrite a row in detTransferencias, and then may open the tarjeta, aparatos or simcard panel
' according to the line code. CargarLinea does the reverse: it loads row Linea into the fields and
' sets EstadoDetalle to 2, so the next MakeDataSet overwrites that row instead of appending.
' txtFocus acts as a hidden dispatcher whose Text holds a command word that is read when it gets
' focus, and the form background is painted as a diagonal gradient between the two color pickers.
Imports System.ComponentModel
Imports System.Data.SqlClient

Namespace Stock
Partial Public Class TransferenciasModificacion
    Inherits System.Windows.Forms.Form


#Region "Metodos"
    ''' <summary>
    ''' Repaints the form so the gradient follows the newly picked colors, and keeps the color names
    ''' of both pickers in Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a ForwardDiagonal gradient from the top-left picker color
    ''' to the bottom-right one. Drawing errors are swallowed, for example the ArgumentException
    ''' LinearGradientBrush raises for a zero-width or zero-height rectangle, and the brush is
    ''' disposed in Finally whether or not it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim gradiente As System.Drawing.Brush = Nothing
        Try
            gradiente = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradiente, Me.ClientRectangle)
        Catch
        Finally
            If gradiente IsNot Nothing Then gradiente.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the form to its empty state: header and entry fields cleared, every grid detached,
    ''' every serial panel hidden, all Estado counters set to 0 and the header fields re-enabled
    ''' through ObjetosEstado(True).
    ''' </summary>
    Public Sub limpiar()
        actualizaDetalle = True
        TextBox1.Text = ""  'Sucursal Origen
        TextBox2.Text = ""  'Sucursal Destino
        TextBox3.Text = ""  'Tipo Comprobante
        TextBox4.Text = ""  'Numero
        Fecha1.ResetText() 'Fecha
        TextBox5.Text = ""
        TextBox6.Text = ""  'CodProducto
        TextBox7.Text = ""  'Descripcion
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""
        TextBox22.Text = ""
        TextBox41.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        CheckBox1.Checked = False
        FlatCheckBox1.Checked = False
        ' Each detail table is emptied before its grid is detached, so a grid never shows stale
        ' rows against a fresh table.
        detTarjeta.Rows.Clear()
        dgTarjeta.DataSource = Nothing
        detTransferencias.Rows.Clear()
        dgDetalle.DataSource = Nothing
        detTpy.Rows.Clear()
        dgTpy.DataSource = Nothing
        detRango.Rows.Clear()
        dgRangosGenerados.DataSource = Nothing
        detDsn.Rows.Clear()
        dgDsn.DataSource = Nothing
        detSimcard.Rows.Clear()
        dgSimcard.DataSource = Nothing
        detTarjetaModificacion.Rows.Clear()
        dgActual.DataSource = Nothing
        detEquipoModificacion.Rows.Clear()
        dgEquipoActual.DataSource = Nothing
        TxtMoneda1.Text = "" 'Cotizacion 1
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda7.Text = ""
        TxtMoneda8.Text = ""
        CodigoLinea.Text = ""
        TxtMoneda8.Visible = False
        TxtMoneda9.Text = ""
        TxtMoneda9.Visible = False
        ' The quantity limit box uses the same number of decimals as quantities, so comparing
        ' against it in agregarDetalle works at equal precision.
        TxtMoneda9.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda15.Text = ""
        TxtMoneda15.Visible = False
        TxtMoneda18.Text = ""
        ' TxtMoneda18 copies the visibility just given to TxtMoneda15, so both are hidden here.
        TxtMoneda18.Visible = TxtMoneda15.Visible
        Label2.Text = ""
        Label3.Text = ""
        Label5.Text = ""
        Label9.Text = ""
        TextBox8.Visible = False
        Panel1.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        Panel7.Visible = False
        Panel8.Visible = False
        TextBox9.Enabled = True
        TextBox20.Enabled = True
        TextBox21.Enabled = True
        TextBox22.Enabled = True
        ' detTarjeta and detRango were only emptied above and keep their current DataTable
        ' objects, while these calls replace the other detail tables with new ones.
        MakeTable()
        MakeTableTpy()
        MakeTableDsn()
        MakeTableSimcard()
        MakeTableTarjetaModificacion()
        MakeTableEquipoModificacion()
        cmdGrabar.Text = ""
        Estado = 0
        EstadoDetalle = 0
        EstadoDetalle2 = 0
        EstadoDetalle6 = 0
        EstadoDetalle7 = 0
        EstadoDetalle9 = 0
        EstadoDetalle10 = 0
        ObjetosEstado(True)
    End Sub
    ''' <summary>
    ''' One-time setup run at load: creates dtCodigo and dtDescripcion, sets captions (an asterisk
    ''' marks required fields), read-only fields and fonts, and builds the first set of detail
    ''' tables. It includes MakeTableTarjeta, which limpiar never calls.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Sucursal Origen*"
        Label4.Text = "Sucursal Destino*"
        Label6.Text = "Tipo Comprobante*"
        Label7.Text = "Número"
        Label8.Text = "Fecha*"
        Label10.Text = "Moneda*"
        Label11.Text = "Cotizacion 1"
        Label12.Text = "Referencia"
        Label17.Text = "Código*"
        Label16.Text = "Descripción"
        Label15.Text = "Cantidad"
        Label14.Text = "Costo"
        Label13.Text = "Total"
        Label18.Text = "Total Factura"
        Label19.Text = "Total Cantidad*"
        CheckBox1.Text = "Movimiento ASR"
        TxtMoneda4.ReadOnly = True
        TxtMoneda5.ReadOnly = True
        TextBox7.ReadOnly = True
        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        TextBox41.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox41.ForeColor = Color.Black
        TextBox8.Visible = False
        MakeTable()
        MakeTableTpy()
        MakeTableTarjeta()
        MakeTableDsn()
        MakeTableSimcard()
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
    End Sub
    ''' <summary>
    ''' Detaches the header and detail controls from their data sources, so later writes to these
    ''' fields reach no bound record and a later rebinding does not fail on an existing binding.
    ''' Fecha1 is refreshed so the date picker redraws without its bound value.
    ''' </summary>
    Public Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox41.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda7.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        CodigoLinea.DataBindings.Clear()
        CheckBox1.DataBindings.Clear()
        FlatCheckBox1.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha1.Refresh()
        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label9.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Empties only the item entry fields and leaves the header alone. Volcar1 and Borrar1 are
    ''' raised above their twin buttons in the z-order, and the average-cost box TxtMoneda6 becomes
    ''' editable again.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        TextBox6.Text = ""
        TextBox7.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda6.ReadOnly = False
    End Sub
    ''' <summary>
    ''' Browse state: modify, search and record navigation are on, while save, cancel and delete are
    ''' off and the detail buttons are hidden. cmdNuevo stays disabled here and in
    ''' DeshabilitarBotones.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = False
        cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False
    End Sub
    ''' <summary>
    ''' Edit state, the mirror of HabilitarBotones: only save and cancel are enabled, and the Volcar
    ''' and Borrar buttons are shown.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdBuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True
    End Sub
    ''' <summary>
    ''' Enables or disables as a group the four header fields that limpiar unlocks (TextBox1,
    ''' TextBox5, TxtMoneda1 and TxtMoneda2).
    ''' </summary>
    Private Function ObjetosEstado(ByVal estado As Boolean) As Boolean
        TextBox1.Enabled = estado
        TextBox5.Enabled = estado
        TxtMoneda1.Enabled = estado
        TxtMoneda2.Enabled = estado
    End Function
    ''' <summary>
    ''' Order matters. Events are wired first. Texto builds the tables before limpiar clears and
    ''' rebuilds them. CargarDatos is set only after Configuraciones has run.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        HabilitarBotones()
        Texto()
        limpiar()
        MoverLinea(Me, False)
        Configuraciones()
        CargarDatos = True
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each resize rebuilds every grid style. Any exception from them is ignored so a resize never
    ''' aborts, and the form is repainted either way so the gradient covers the new client size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
            MakeStyleRangosGenerados()
            MakeStyleRangos()
            MakeStyleTarjeta()
            MakeStyleDSN()
            MakeStyleSimcard()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Replaces detTransferencias with a new empty table. Quantities and money are held as strings,
    ''' while the line number and the product and line codes are Long. The order in which columns
    ''' are added does not matter on screen, because MakeDataStyle picks columns by MappingName.
    ''' </summary>
    Private Sub MakeTable()
        detTransferencias = New DataTable("detTransferencias")
        Dim dtColumn1 As New DataColumn("Lin", GetType(Long))
        Dim dtColumn2 As New DataColumn("Codigo", GetType(String))
        Dim dtColumn2Added As New DataColumn("CodProducto", GetType(Long))
        Dim dtColumn2Linea As New DataColumn("CodLinea", GetType(Long))
        Dim dtColumn3 As New DataColumn("Descripcion", GetType(String))
        Dim dtColumn5 As New DataColumn("Cantidad", GetType(String))
        Dim dtColumn6 As New DataColumn("CostoUltimo", GetType(String))
        Dim dtColumn8 As New DataColumn("CostoPromedio", GetType(String))
        Dim dtColumn7 As New DataColumn("Total", GetType(String))
        Dim dtColumn9 As New DataColumn("Rangos", GetType(String))
        detTransferencias.Columns.Add(dtColumn1)
        detTransferencias.Columns.Add(dtColumn3)
        detTransferencias.Columns.Add(dtColumn2Added)
        detTransferencias.Columns.Add(dtColumn2Linea)
        detTransferencias.Columns.Add(dtColumn2)
        detTransferencias.Columns.Add(dtColumn5)
        detTransferencias.Columns.Add(dtColumn6)
        detTransferencias.Columns.Add(dtColumn8)
        detTransferencias.Columns.Add(dtColumn7)
        detTransferencias.Columns.Add(dtColumn9)
    End Sub
    ''' <summary>
    ''' When EstadoDetalle is 2 (set by CargarLinea), the fields overwrite row Linea-1 and both
    ''' Linea and EstadoDetalle return to 0. Otherwise a row is appended: with 3 rows, the new one
    ''' gets Lin 4 at index 3, which relies on Lin always equalling index+1. Totals are recomputed
    ''' afterwards in both cases.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detTransferencias.Rows(Linea - 1).Item("Codigo") = TextBox6.Text
            detTransferencias.Rows(Linea - 1).Item("Descripcion") = TextBox7.Text
            detTransferencias.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(Linea - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detTransferencias.Rows(Linea - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detTransferencias.Rows(Linea - 1).Item("Total") = TxtMoneda5.Text
            ' The Long columns receive TextBox6.Tag and the CodigoLinea text, so both must hold
            ' numeric values when a line is stored.
            detTransferencias.Rows(Linea - 1).Item("CodProducto") = TextBox6.Tag
            detTransferencias.Rows(Linea - 1).Item("CodLinea") = CodigoLinea.Text
            detTransferencias.Rows(Linea - 1).Item("Rangos") = ""
            Linea = 0
            EstadoDetalle = 0
        Else
            Dim dtRow As Integer = detTransferencias.Rows.Count + 1
            Dim row As DataRow = detTransferencias.NewRow()
            row.Item("Lin") = dtRow
            detTransferencias.Rows.Add(row)
            detTransferencias.Rows(dtRow - 1).Item("Codigo") = TextBox6.Text
            detTransferencias.Rows(dtRow - 1).Item("Descripcion") = TextBox7.Text
            detTransferencias.Rows(dtRow - 1).Item("Cantidad") = TxtMoneda3.Text
            detTransferencias.Rows(dtRow - 1).Item("CostoUltimo") = TxtMoneda4.Text
            detTransferencias.Rows(dtRow - 1).Item("CostoPromedio") = TxtMoneda8.Text
            detTransferencias.Rows(dtRow - 1).Item("Total") = TxtMoneda5.Text
            detTransferencias.Rows(dtRow - 1).Item("CodProducto") = TextBox6.Tag
            detTransferencias.Rows(dtRow - 1).Item("CodLinea") = CodigoLinea.Text
            detTransferencias.Rows(dtRow - 1).Item("Rangos") = ""
        End If
        MakeTotales()
    End Sub
    ''' <summary>
    ''' The style applies only because its MappingName matches the table name "detTransferencias".
    ''' Clearing TableStyles first keeps repeated calls, made on every add and resize, from stacking
    ''' styles.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim dtgDetalleStyle As New DataGridTableStyle
        Dim columnStyle1 As DataGridTextBoxColumn
        dtgDetalleStyle.MappingName = "detTransferencias"
        dtgDetalleStyle.AlternatingBackColor = Color.LightGray
        dtgDetalleStyle.AllowSorting = False
        columnStyle1 = New DataGridTextBoxColumn
        columnStyle1.MappingName = "Lin"
        columnStyle1.HeaderText = "Nº"
        columnStyle1.Width = 50
        dtgDetalleStyle.GridColumnStyles.Add(columnStyle1)
        columnStyle1 = New DataGridTextBoxColumn
        columnStyle1.MappingName = "Codigo"
        columnStyle1.HeaderText = "Codigo"
        columnStyle1.Width = 85
        dtgDetalleStyle.GridColumnStyles.Add(columnStyle1)
        columnStyle1 = New DataGridTextBoxColumn
        columnStyle1.MappingName = "Descripcion"
        columnStyle1.HeaderText = "Descripción"
        columnStyle1.Width = 208
        dtgDetalleStyle.GridColumnStyles.Add(columnStyle1)
        columnStyle1 = New DataGridTextBoxColumn
        columnStyle1.MappingName = "Cantidad"
        columnStyle1.HeaderText = "Cantidad"
        columnStyle1.Width = 75
        dtgDetalleStyle.GridColumnStyles.Add(columnStyle1)
        columnStyle1 = New DataGridTextBoxColumn
        columnStyle1.MappingName = "CostoUltimo"
        columnStyle1.HeaderText = "Costo"
        columnStyle1.Width = 80
        dtgDetalleStyle.GridColumnStyles.Add(columnStyle1)
        columnStyle1 = New DataGridTextBoxColumn
        columnStyle1.MappingName = "CostoPromedio"
        columnStyle1.HeaderText = "Costo Promedio"
        ' Width 0 keeps the average cost in the table and out of sight.
        columnStyle1.Width = 0
        dtgDetalleStyle.GridColumnStyles.Add(columnStyle1)
        columnStyle1 = New DataGridTextBoxColumn
        columnStyle1.MappingName = "Total"
        columnStyle1.HeaderText = "Total"
        columnStyle1.Width = 80
        dtgDetalleStyle.GridColumnStyles.Add(columnStyle1)
        columnStyle1 = New DataGridTextBoxColumn
        columnStyle1.MappingName = "Rangos"
        columnStyle1.HeaderText = "Rangos"
        columnStyle1.Width = 150
        dtgDetalleStyle.GridColumnStyles.Add(columnStyle1)
        dtgDetalleStyle.SelectionBackColor = BottomRightColor.Color
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(dtgDetalleStyle)
    End Sub
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox6.Focus()
    End Sub
    ''' <summary>
    ''' Loads detail row Linea-1 (Linea counts from 1) into the entry fields, running each amount
    ''' through CDec before putting it in its currency box. EstadoDetalle is set to 2 last, so the
    ''' following MakeDataSet overwrites this row rather than adding a new one.
    ''' </summary>
    Private Sub CargarLinea()
        Dim Cantidad As Decimal
        Dim CostoUltimo As Decimal
        Dim CostoPromedio As Decimal
        Dim Total As Decimal
        TextBox6.Text = CStr(detTransferencias.Rows(Linea - 1).Item("Codigo"))
        TextBox6.Tag = detTransferencias.Rows(Linea - 1).Item("CodProducto")
        TextBox7.Text = CStr(detTransferencias.Rows(Linea - 1).Item("Descripcion"))
        CodigoLinea.Text = CStr(detTransferencias.Rows(Linea - 1).Item("CodLinea"))
        Cantidad = CDec(detTransferencias.Rows(Linea - 1).Item("Cantidad"))
        CostoUltimo = CDec(detTransferencias.Rows(Linea - 1).Item("CostoUltimo"))
        CostoPromedio = CDec(detTransferencias.Rows(Linea - 1).Item("CostoPromedio"))
        Total = CDec(detTransferencias.Rows(Linea - 1).Item("Total"))
        TxtMoneda3.Text = Cantidad
        TxtMoneda4.Text = CostoUltimo
        TxtMoneda5.Text = Total
        TxtMoneda8.Text = CostoPromedio
        TxtMoneda3.TextoSQL(TxtMoneda3.Text)
        TxtMoneda4.TextoSQL(TxtMoneda4.Text)
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda8.TextoSQL(TxtMoneda8.Text)
        MakeTotales()
        TextBox6.Focus()
        EstadoDetalle = 2
    End Sub
    ''' <summary>
    ''' Checks the entry fields in order: a code must be present, then a nonzero quantity, then a
    ''' nonzero cost. On any failure it sets txtFocus to "nolimpia", which tells the txtFocus
    ''' handler to keep the typed fields, and it returns.
    ''' </summary>
    Public Sub agregarDetalle()

        If TextBox6.Text = "" Then
            Mensajes("El codigo ingresado no existe")
            txtFocus.Text = "nolimpia"
            TextBox6.Focus()
            Return
        End If
        If TxtMoneda3.Text = "" Then TxtMoneda3.Text = 0
        If TxtMoneda4.Text = "" Then TxtMoneda4.Text = 0
        If TxtMoneda3.Text = 0 Then
            Mensajes("Ingrese la cantidad")
            txtFocus.Text = "nolimpia"
            TxtMoneda3.Focus()
            Return
        End If
        If TxtMoneda4.Text = 0 Then
            Mensajes("Atención...No ha ingresado el Costo")
            txtFocus.Text = "nolimpia"
            TxtMoneda4.Focus()
            Return
        End If
        If TxtMoneda9.Text = "" Then TxtMoneda9.Text = 0
        ' The limit applies only when cantidadmaxima is not "0". For example, a quantity of 12
        ' against a limit of 10 is rejected, and an empty limit box becomes 0, so any positive
        ' quantity is rejected.
        If Not (cantidadmaxima = "0") Then
            If CDec(TxtMoneda3.Text) > CDec(TxtMoneda9.Text) Then
                Mensajes("El Límite de Cantidad que tiene " & Label3.Text & " es de unid. :" & TxtMoneda9.Text & " ")
                txtFocus.Text = "nolimpia"
                TextBox6.Focus()
                Return
            End If
        End If
        MakeDataSet()
        dgDetalle.DataSource = detTransferencias
        MakeDataStyle()
        ' Once the document has lines, the header fields TextBox5, TxtMoneda1 and TxtMoneda2
        ' become read-only, so the header cannot drift from lines already entered.
        If detTransferencias.Rows.Count > 0 Then
            TextBox5.ReadOnly = True
            TxtMoneda1.ReadOnly = True
            TxtMoneda2.ReadOnly = True
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        ' Quantity and product are captured before limpiarDetalle empties TxtMoneda3 and
        ' TextBox6.Text. TextBox6.Tag and CodigoLinea are not cleared there, so the line-type
        ' checks below still see the stored line.
        CantidadAux = CDec(TxtMoneda3.Text)
        CodigoProducto = CLng(TextBox6.Tag)
        limpiarDetalle()
        ' The grid cursor goes to the last row, even when an existing row was overwritten.
        Dim rowCount As Integer = detTransferencias.Rows.Count - 1
        Dim celda As New DataGridCell(rowCount, 0)
        dgDetalle.CurrentCell = celda

        'Tarjeta
        If Val(CodigoLinea.Text.Trim) = Val(CodLineaTarjeta) And TextBox6.Tag <> CARGAEXPRES Then
            ' The three line checks are separate Ifs. A match disables the rest of the form
            ' through DeshabilitarPaneles and opens the matching serial-entry panel, and the
            ' product equal to CARGAEXPRES never opens the tarjeta panel.
            Mensajes("Estas Ingresando la Linea Tarjeta...")
            DeshabilitarPaneles()
            Panel1.Visible = True
            TextBox9.Text = ""
            TextBox20.Text = ""
            TextBox9.Enabled = True
            TextBox20.Enabled = True
            CargarTarjetasTpyModificacion(0)
            TextBox9.Focus()
        End If
        'Aparatos
        If Val(CodigoLinea.Text.Trim) = Val(CodLineaDsn) Then
            Mensajes("Estas Ingresando la Linea Aparatos")
            DeshabilitarPaneles()
            Panel7.Visible = True
            TextBox21.Text = ""
            TextBox21.Enabled = True
            CargarDsnBinds(0)
            TextBox21.Focus()
        End If
        'Simcard
        If Val(CodigoLinea.Text.Trim) = Val(CodLineaSimCard) Then
            Mensajes("Estas Ingresando la Linea SIMCARD")
            DeshabilitarPaneles()
            Panel8.Visible = True
            TextBox22.Text = ""
            TextBox22.Enabled = True
            TextBox22.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Locks the header, the entry fields, the grid, Panel2 and the three show buttons while a
    ''' serial panel is open. HabilitarPaneles unlocks exactly the same controls.
    ''' </summary>
    Private Sub DeshabilitarPaneles()
        TextBox1.Enabled = False
        TextBox2.Enabled = False
        TextBox3.Enabled = False
        TextBox4.Enabled = False
        TextBox5.Enabled = False
        Fecha1.Enabled = False
        TxtMoneda1.Enabled = False
        TxtMoneda2.Enabled = False
        TextBox6.Enabled = False
        TextBox7.Enabled = False
        TxtMoneda3.Enabled = False
        TxtMoneda4.Enabled = False
        TxtMoneda5.Enabled = False
        TxtMoneda6.Enabled = False
        TxtMoneda7.Enabled = False
        dgDetalle.Enabled = False
        Panel2.Enabled = False
        cmdMostrarTPY.Enabled = False
        CmdMostrarESN.Enabled = False
        cmdMostrarSimcard.Enabled = False
    End Sub
    Private Sub HabilitarPaneles()
        TextBox1.Enabled = True
        TextBox2.Enabled = True
        TextBox3.Enabled = True
        TextBox4.Enabled = True
        TextBox5.Enabled = True
        Fecha1.Enabled = True
        TxtMoneda1.Enabled = True
        TxtMoneda2.Enabled = True
        TextBox6.Enabled = True
        TextBox7.Enabled = True
        TxtMoneda3.Enabled = True
        TxtMoneda4.Enabled = True
        TxtMoneda5.Enabled = True
        TxtMoneda6.Enabled = True
        TxtMoneda7.Enabled = True
        dgDetalle.Enabled = True
        Panel2.Enabled = True
        cmdMostrarTPY.Enabled = True
        CmdMostrarESN.Enabled = True
        cmdMostrarSimcard.Enabled = True
    End Sub
#End Region
    ''' <summary>
    ''' txtFocus.Text works as a command. With "linea", the text is first set to
    ''' "agregarNuevoDetalle()" and agregarDetalle runs. If validation failed, it now reads
    ''' "nolimpia" and the handler exits with the typed fields kept. Otherwise the second If also
    ''' runs and clears the entry fields for the next item. The text is never reset, so the next
    ''' focus repeats the same command.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            If txtFocus.Text = "nolimpia" Then Exit Sub
            TextBox6.Focus()
        End If
        If txtFocus.Text = "agregarNuevoDetalle()" Then
            agregarNuevoDetalle()
            TextBox6.Focus()
        End If
        If txtFocus.Text = "nolimpia" Then
            TextBox6.Focus()
        End If
    End Sub

End Class
End Namespace

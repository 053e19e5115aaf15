' Edits a stock adjustment voucher in a form that persists its window state and gradient colours
' in OndaNet.xml next to the running assembly, and keeps the voucher's product lines in an
' in-memory DataTable shown in a read-only grid. Configuraciones applies the saved settings at
' load, ColorChanged records colour names as they change, and the Closing handler writes both
' back. Detail lines flow from the entry fields into detAjustes through MakeDataSet, and back into
' the fields through CargarLinea. EstadoDetalle and Linea are shared between those two methods and
' decide whether the next save appends a row or overwrites one. HabilitarBotones and
' DeshabilitarBotones switch the toolbar between browsing and editing.
Imports System.Drawing
Imports LaMarvin.Windows.Forms
Imports LaMarvin.Drawing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Namespace Stock
Partial Public Class AjustesNuevo
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

#End Region

#Region " Propiedades de la Pantalla "

#Region " Cambio Color de Pantalla "
    ''' <summary>
    ''' Refresh forces OnPaintBackground to redraw the gradient with the new colours. The colour
    ''' names are kept in Color1 and Color2, which the Closing handler writes to the settings file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background entirely (base is not called) with a diagonal gradient from
    ''' TopLeftColor to BottomRightColor across the client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as when the
            ' form is minimized. The empty Catch then just skips painting for that pass.
            b = New LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, ClientRectangle)
        Catch
        Finally
            ' The brush wraps a GDI+ object, so it is disposed in Finally whether or not the fill
            ' succeeded.
            If Not (b Is Nothing) Then b.Dispose()
        End Try
    End Sub
#End Region


#End Region

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Only Escape (ASCII 27) reacts; every other key
    ''' passes through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            ' cmdGrabar is enabled only while a voucher is being edited (see DeshabilitarBotones),
            ' so unsaved entry asks for confirmation before closing. In browse mode the form
            ' closes directly.
            If Me.cmdGrabar.Enabled = True Then
                If MsgBox("¿Desea Cancelar la carga de este Comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajustes") = MsgBoxResult.Yes Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads the settings file sitting beside the executing assembly and applies this form's
    ''' entries. They are matched by the form's Name, so a form named X uses the keys X, XColor1 and
    ''' XColor2. Nothing here catches errors, so the file and its configuration/Usuario element must
    ''' exist.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Ventana As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Path As String = Ventana.Location
        Dim DatosArchivo As String = Path
        DatosArchivo = System.IO.Path.GetDirectoryName(Path)
        Dim Archivo As New System.IO.FileInfo(DatosArchivo & "\OndaNet.xml")
        Dim mDoc As New System.Xml.XmlDocument
        ' With no resolver, loading the document does not fetch external DTDs or entities.
        mDoc.XmlResolver = Nothing
        mDoc.Load(Archivo.FullName)
        ' Only "add" child elements are considered. Each one is expected to carry both a key and a
        ' value attribute.
        For Each NODE As System.Xml.XmlNode In mDoc.Item("configuration").Item("Usuario")
            If NODE.Name = "add" Then
                If NODE.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact string "1" maximizes the form. Any other value, including
                    ' "0", restores the normal window state.
                    If NODE.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If NODE.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.FromName turns the stored colour name back into the gradient colour
                    ' used by OnPaintBackground.
                    Me.TopLeftColor.Color = Color.FromName(NODE.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If NODE.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(NODE.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it walks the same key/value nodes and overwrites the values with
    ''' the current state. It only updates keys that already exist in the file and never adds
    ''' missing ones.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Ventana As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim Path As String = Ventana.Location
        Dim DatosArchivo As String = Path
        DatosArchivo = System.IO.Path.GetDirectoryName(Path)
        Dim Archivo As New System.IO.FileInfo(DatosArchivo & "\OndaNet.xml")
        Dim mDoc As New System.Xml.XmlDocument
        mDoc.XmlResolver = Nothing
        mDoc.Load(Archivo.FullName)
        For Each NODE As System.Xml.XmlNode In mDoc.Item("configuration").Item("Usuario")
            If NODE.Name = "add" Then
                If NODE.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' A minimized form is stored as "0" as well, so the next load restores it in
                    ' the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        NODE.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NODE.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If NODE.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 are written exactly as ColorChanged last stored them.
                    NODE.Attributes.GetNamedItem("value").Value = Color1
                End If
                If NODE.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    NODE.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Rewrites the whole settings file in place with the updated attribute values.
        mDoc.Save(Archivo.FullName)
    End Sub


    ''' <summary>
    ''' Returns the form to an empty voucher: header fields, totals, detail grids, line states and
    ''' panels are all reset. TextBox13 is reset to "1" rather than blank, and RadioButton1 ("En más
    ''' (+)") becomes the default direction.
    ''' </summary>
    Public Sub Limpiar()
        Me.TextBox1.Text = "" ' Sucursal
        Me.TextBox2.Text = "" ' Tipo
        Me.TextBox3.Text = "" ' Secuencia      
        Me.Textbox4.Text = ""
        Me.Fecha1.Text = ""
        Me.Fecha1.ResetText()
        Me.TextBox7.Text = "" ' Concepto
        Me.TextBox9.Text = "" ' Codigo Producto
        Me.TextBox10.Text = "" ' Descripcion
        Me.TextBox13.Text = "1"
        Me.TextBox5.Text = ""
        Me.TextBox20.Text = ""
        Me.TextBox41.Text = ""
        Me.TextBox8.Text = ""
        Me.Fecha2.Text = ""
        Me.Fecha2.ResetText()
        ' Detalle de Productos
        Me.detAjustes.Rows.Clear()
        ' The grids are unbound before MakeTable and its siblings assign brand-new DataTables.
        ' Until something binds the new tables, each grid shows nothing.
        Me.dgDetalle.DataSource = Nothing
        Me.detDsn.Rows.Clear()
        Me.dgDsn.DataSource = Nothing
        Me.detSimcard.Rows.Clear()
        Me.dgSimcard.DataSource = Nothing
        Me.detTarjetas.Rows.Clear()
        Me.dgTarjeta.DataSource = Nothing
        Me.TxtMoneda3.Text = "" 'Cantidad
        Me.TxtMoneda4.Text = "" ' Costo
        Me.TxtMoneda6.Text = "" ' Total
        Me.TxtMoneda12.Text = ""
        Me.TxtMoneda15.Text = ""
        Me.TxtMoneda18.Text = ""
        Me.TxtMoneda19.Text = ""
        Me.CodigoLinea.Text = ""
        Me.TextBox21.Text = ""
        Me.TextBox19.Text = ""
        Me.Label1.Text = ""
        Me.Label20.Text = ""
        Me.Label29.Text = ""
        Me.RadioButton1.Checked = True
        Me.cmdGrabar.Text = ""
        ' Zeroing EstadoDetalle makes the next MakeDataSet append a line instead of overwriting
        ' the one pointed to by Linea.
        Me.EstadoDetalle = 0
        Me.EstadoDetalle6 = 0
        Me.EstadoDetalle7 = 0
        Me.EstadoDetalle8 = 0
        Me.EstadoDetalle9 = 0
        Me.EstadoDetalle10 = 0
        Me.EstadoDetalle11 = 0
        Me.EstadoDetalle12 = 0
        actualizaDetalle = True
        RadioButton1.Enabled = True
        RadioButton2.Enabled = True
        Panel1.Visible = False
        Panel3.Visible = False
        Panel8.Visible = False
        Panel9.Visible = False
        ' The entry fields are cleared first and the detail tables rebuilt last, leaving no row
        ' and no field data from the previous voucher.
        limpiarDetalle()
        MakeTable()
        MakeTableDsn()
        MakeTableSimcard()
        MakeTableTarjeta()
    End Sub

    ''' <summary>
    ''' Removes existing bindings so the controls can be bound again. WinForms rejects a second
    ''' binding to the same property of a control.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.Textbox4.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox13.DataBindings.Clear()
        Me.TextBox41.DataBindings.Clear()
        Me.CodigoLinea.DataBindings.Clear()
        Me.Label1.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.Fecha2.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Same as LimpiarDatabinds, for the currency/quantity input controls.
    ''' </summary>
    Private Sub LimpiarDatabindsMoneda()
        Me.TxtMoneda1.DataBindings.Clear()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda12.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda18.DataBindings.Clear()
        Me.TxtMoneda19.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Clears only the entry fields of a single detail line; the header and the line table are left
    ''' as they are.
    ''' </summary>
    Private Sub limpiarDetalle()
        ' Puts each "1" button in front of its "2" counterpart in z-order, so wherever a pair
        ' shares a spot the "1" button is the one shown.
        Me.Nuevo1.BringToFront()
        Me.Nuevo2.SendToBack()
        Me.Copiar1.BringToFront()
        Me.Copiar2.SendToBack()
        Me.Zoom1.BringToFront()
        Me.Zoom2.SendToBack()
        Me.Volcar1.BringToFront()
        Me.Volcar2.SendToBack()

        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.Fecha3.ResetText()
        Me.TextBox45.Text = ""
    End Sub
    ''' <summary>
    ''' One-time setup run from _Load before Limpiar: captions, decimal places, hidden fields,
    ''' fonts, detail tables and the Escape handler.
    ''' </summary>
    Private Sub Texto()
        ' Creates empty tables named CODIGO and DESCRIPCION. Their columns are not defined here.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Me.Label5.Text = "Sucursal*"
        Me.Label2.Text = "Tipo de Comprobante*"
        Me.Label3.Text = "Numero"
        Me.Label4.Text = "Fecha*"
        Me.Label8.Text = "Codigo*"
        Me.Label9.Text = "Descripcion"
        Me.Label10.Text = "Cantidad"
        Me.Label11.Text = "Costo"
        Me.Label13.Text = "Total"
        Me.Label18.Text = "Total Comprobante"
        Me.Label28.Text = "Concepto*"
        Me.RadioButton1.Text = "En más (+)"
        Me.RadioButton2.Text = "En menos (-)"
        Me.Label14.Text = "Observación*"
        ' The quantity fields take their decimal places from Principal.CANDECIMALESCANTIDAD.
        Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda2.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        Me.TxtMoneda19.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD
        ' These fields stay hidden but still carry values: CodigoLinea, TxtMoneda18 and
        ' TxtMoneda19 feed the CodLinea, UltimoCosto and Costopromedio columns in MakeDataSet.
        Me.TextBox1.Visible = False
        Me.TextBox13.Visible = False
        Me.TextBox6.Visible = False
        Me.TxtMoneda1.Visible = False
        Me.TxtMoneda2.Visible = False
        Me.TxtMoneda15.Visible = False
        Me.TxtMoneda18.Visible = False
        Me.TxtMoneda19.Visible = False
        Me.CodigoLinea.Visible = False
        MakeTable()
        MakeTableDsn()
        MakeTableSimcard()
        MakeTableTarjeta()
        Me.Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Textbox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.Textbox4.ForeColor = Color.IndianRed
        Me.RadioButton1.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.RadioButton1.ForeColor = Color.IndianRed
        Me.RadioButton2.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.RadioButton2.ForeColor = Color.IndianRed
        Me.TextBox41.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Me.TextBox41.ForeColor = Color.Black
        ' AddHandler attaches Salir once per call. Running Texto again would make Escape fire
        ' Salir twice.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Browse mode: navigation and new/delete are enabled, save and cancel are disabled, and the
    ''' line-editing buttons are hidden. The cmdMostrar buttons are left as they are.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True

        'Botones Detalle
        Me.Nuevo1.Visible = False
        Me.Nuevo2.Visible = False
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = False
        Me.Zoom1.Visible = False
        Me.Zoom2.Visible = False
        Me.Copiar1.Visible = False
        Me.Copiar2.Visible = False
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode, the inverse of HabilitarBotones: only save and cancel stay enabled, the
    ''' cmdMostrar buttons are also disabled, and the line-editing buttons are shown.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        Me.cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
        Me.cmdBuscar.Enabled = False
        Me.cmdPrimero.Enabled = False
        Me.cmdAnterior.Enabled = False
        Me.cmdSiguiente.Enabled = False
        Me.cmdUltimo.Enabled = False
        Me.cmdMostrarTPY.Enabled = False
        Me.CmdMostrarESN.Enabled = False
        Me.cmdMostrarSimcard.Enabled = False

        'Botones Detalle
        Me.Nuevo1.Visible = True
        Me.Nuevo2.Visible = True
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = True
        Me.Zoom1.Visible = True
        Me.Zoom2.Visible = True
        Me.Copiar1.Visible = True
        Me.Copiar2.Visible = True
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' The order matters here. Texto defines captions and tables before Limpiar resets them, and
    ''' Configuraciones runs last so the saved window state and colours win over any earlier
    ''' settings.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Principal.AsignarEventos(Me)
        HabilitarBotones()
        Texto()
        Limpiar()
        MoverLinea(Me, False)
        Me.CargarDatos = True
        Configuraciones()
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Replaces detAjustes with a fresh table. Quantities, costs, totals, dates and lots are stored
    ''' as the raw text of their input fields; only Lin, CodProducto, CodLinea and Eliminado are
    ''' numeric.
    ''' </summary>
    Private Sub MakeTable()
        ' The table name "detAjustes" must match the MappingName in MakeDataStyle, or the grid
        ' ignores the column styles.
        detAjustes = New DataTable("detAjustes")
        Dim Linea As New DataColumn("Lin", GetType(System.Int64))
        Dim Codigo As New DataColumn("Codigo", GetType(System.String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(System.Int64))
        Dim CodLinea As New DataColumn("CodLinea", GetType(System.Int64))
        Dim Descripcion As New DataColumn("Descripcion", GetType(System.String))
        Dim Cantidad As New DataColumn("Cantidad", GetType(System.String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(System.Int16))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(System.String))
        Dim CostoPromedio As New DataColumn("Costopromedio", GetType(System.String))
        Dim Costo As New DataColumn("Costo", GetType(System.String))
        Dim Total As New DataColumn("Total", GetType(System.String))
        Dim FECHAVCTO As New DataColumn("FECHAVCTO", GetType(System.String))
        Dim LOTE As New DataColumn("LOTE", GetType(System.String))
        ' Columns are added in a different order than declared. The grid picks columns by
        ' MappingName, so this order does not affect what is displayed.
        detAjustes.Columns.Add(Linea)
        detAjustes.Columns.Add(Codigo)
        detAjustes.Columns.Add(Descripcion)
        detAjustes.Columns.Add(Cantidad)
        detAjustes.Columns.Add(Eliminado)
        detAjustes.Columns.Add(CodProducto)
        detAjustes.Columns.Add(CodLinea)
        detAjustes.Columns.Add(CostoPromedio)
        detAjustes.Columns.Add(UltimoCosto)
        detAjustes.Columns.Add(Costo)
        detAjustes.Columns.Add(Total)
        detAjustes.Columns.Add(FECHAVCTO)
        detAjustes.Columns.Add(LOTE)
    End Sub

    ''' <summary>
    ''' Writes the current entry fields into detAjustes and then recalculates through MakeTotales.
    ''' With EstadoDetalle = 2 it overwrites the row at Linea (1-based), otherwise it appends a new
    ''' row.
    ''' </summary>
    Private Sub MakeDataSet()
        ' EstadoDetalle 2 is set by CargarLinea, so Linea here is the line number that was loaded;
        ' Linea = 3 rewrites Rows(2).
        If Me.EstadoDetalle = 2 Then
            detAjustes.Rows(Me.Linea - 1)("Codigo") = Me.TextBox9.Text
            detAjustes.Rows(Linea - 1)("Descripcion") = Me.TextBox10.Text
            detAjustes.Rows(Linea - 1)("Cantidad") = Me.TxtMoneda3.Text
            detAjustes.Rows(Linea - 1)("UltimoCosto") = Me.TxtMoneda18.Text
            detAjustes.Rows(Linea - 1)("Costopromedio") = Me.TxtMoneda19.Text
            detAjustes.Rows(Linea - 1)("Costo") = Me.TxtMoneda4.Text
            detAjustes.Rows(Linea - 1)("Total") = Me.TxtMoneda6.Text
            detAjustes.Rows(Linea - 1)("Eliminado") = 0
            detAjustes.Rows(Linea - 1)("CodProducto") = Me.TextBox9.Tag
            ' CodLinea is an Int64 column, so CodigoLinea must hold a number. Assigning
            ' non-numeric text, including an empty string, to that column raises an error.
            detAjustes.Rows(Linea - 1)("CodLinea") = Me.CodigoLinea.Text
            detAjustes.Rows(Linea - 1)("FECHAVCTO") = Me.Fecha3.Text
            detAjustes.Rows(Linea - 1)("LOTE") = Me.TextBox45.Text

            ' Clearing Linea and EstadoDetalle means the following save appends instead of
            ' overwriting the same row again.
            Me.Linea = 0
            Me.EstadoDetalle = 0
        Else
            Dim row As DataRow
            ' Lin is one more than the current row count. With 3 rows the new row gets Lin 4 and
            ' sits at index 3, because Rows.Add places it last.
            Dim Num As Integer = detAjustes.Rows.Count + 1
            row = detAjustes.NewRow
            row("Lin") = Num
            detAjustes.Rows.Add(row)


            detAjustes.Rows(Num - 1)("Codigo") = Me.TextBox9.Text
            detAjustes.Rows(Num - 1)("Descripcion") = Me.TextBox10.Text
            detAjustes.Rows(Num - 1)("Cantidad") = Me.TxtMoneda3.Text
            detAjustes.Rows(Num - 1)("UltimoCosto") = Me.TxtMoneda18.Text
            detAjustes.Rows(Num - 1)("Costopromedio") = Me.TxtMoneda19.Text
            detAjustes.Rows(Num - 1)("Costo") = Me.TxtMoneda4.Text
            detAjustes.Rows(Num - 1)("Total") = Me.TxtMoneda6.Text
            detAjustes.Rows(Num - 1)("Eliminado") = 0
            ' The product code comes from TextBox9.Tag rather than its text. The visible code goes
            ' in Codigo and the internal id in CodProducto.
            detAjustes.Rows(Num - 1)("CodProducto") = Me.TextBox9.Tag
            detAjustes.Rows(Num - 1)("CodLinea") = Me.CodigoLinea.Text
            detAjustes.Rows(Num - 1)("FECHAVCTO") = Me.Fecha3.Text
            detAjustes.Rows(Num - 1)("LOTE") = Me.TextBox45.Text

        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Defines the grid layout for detAjustes. Only the 8 styled columns (Lin, Codigo, Descripcion,
    ''' FECHAVCTO, LOTE, Cantidad, Costo, Total) are shown. CodProducto, CodLinea, Eliminado,
    ''' UltimoCosto and Costopromedio exist in the table but have no style, so the grid does not
    ''' display them.
    ''' </summary>
    Private Sub MakeDataStyle()

        Dim DataStyle As New DataGridTableStyle
        Dim columnstyletextbox As DataGridTextBoxColumn
        DataStyle.MappingName = "detAjustes"
        DataStyle.AlternatingBackColor = Color.LightGray
        DataStyle.AllowSorting = False

        columnstyletextbox = New DataGridTextBoxColumn
        columnstyletextbox.MappingName = "Lin"
        columnstyletextbox.HeaderText = ""
        ' The column widths add up to 961 pixels: 35 + 90 + 415 + 90 + 80 + 79 + 86 + 86.
        columnstyletextbox.Width = 35
        DataStyle.GridColumnStyles.Add(columnstyletextbox)

        columnstyletextbox = New DataGridTextBoxColumn
        columnstyletextbox.MappingName = "Codigo"
        columnstyletextbox.HeaderText = "Codigo"
        columnstyletextbox.Width = 90
        DataStyle.GridColumnStyles.Add(columnstyletextbox)

        columnstyletextbox = New DataGridTextBoxColumn
        columnstyletextbox.MappingName = "Descripcion"
        columnstyletextbox.HeaderText = "Descripción"
        columnstyletextbox.Width = 415
        DataStyle.GridColumnStyles.Add(columnstyletextbox)


        columnstyletextbox = New DataGridTextBoxColumn
        columnstyletextbox.MappingName = "FECHAVCTO"
        columnstyletextbox.HeaderText = "Fecha Vcto"
        columnstyletextbox.Width = 90
        columnstyletextbox.Alignment = HorizontalAlignment.Right
        DataStyle.GridColumnStyles.Add(columnstyletextbox)


        columnstyletextbox = New DataGridTextBoxColumn
        columnstyletextbox.MappingName = "LOTE"
        columnstyletextbox.HeaderText = "Lote"
        columnstyletextbox.Width = 80
        columnstyletextbox.Alignment = HorizontalAlignment.Right
        DataStyle.GridColumnStyles.Add(columnstyletextbox)

        columnstyletextbox = New DataGridTextBoxColumn
        columnstyletextbox.MappingName = "Cantidad"
        columnstyletextbox.HeaderText = "Cantidad"
        columnstyletextbox.Width = 79
        DataStyle.GridColumnStyles.Add(columnstyletextbox)

        columnstyletextbox = New DataGridTextBoxColumn
        columnstyletextbox.MappingName = "Costo"
        columnstyletextbox.HeaderText = "Costo"
        columnstyletextbox.Width = 86
        DataStyle.GridColumnStyles.Add(columnstyletextbox)

        columnstyletextbox = New DataGridTextBoxColumn
        columnstyletextbox.MappingName = "Total"
        columnstyletextbox.HeaderText = "Total"
        columnstyletextbox.Width = 86
        DataStyle.GridColumnStyles.Add(columnstyletextbox)

        DataStyle.SelectionBackColor = Color.PaleGreen
        ' With a read-only grid, lines are changed only through the entry fields and MakeDataSet,
        ' never by typing in the grid.
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(DataStyle)

    End Sub

    ''' <summary>
    ''' EstadoDetalle is reset here, so the next MakeDataSet appends a new line instead of
    ''' overwriting one loaded by CargarLinea.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Me.limpiarDetalle()
        Me.EstadoDetalle = 0
        Me.TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Inverse of MakeDataSet: copies the row at Linea (1-based, so Linea must be between 1 and the
    ''' row count) back into the entry fields. It then sets EstadoDetalle to 2 so the next save
    ''' overwrites that same row.
    ''' </summary>
    Private Sub CargarLinea()
        ' Each value is converted implicitly to the control's Text or Tag. A DBNull cell fails to
        ' convert, so every column read here must have been filled, as MakeDataSet does.
        Me.TextBox9.Text = Me.detAjustes.Rows(Me.Linea - 1)("Codigo")
        Me.TextBox9.Tag = Me.detAjustes.Rows(Me.Linea - 1)("CodProducto")
        Me.CodigoLinea.Text = Me.detAjustes.Rows(Me.Linea - 1)("CodLinea")
        Me.TextBox10.Text = Me.detAjustes.Rows(Me.Linea - 1)("Descripcion")
        Me.Fecha3.Text = Me.detAjustes.Rows(Me.Linea - 1)("FECHAVCTO")
        Me.TextBox45.Text = Me.detAjustes.Rows(Me.Linea - 1)("LOTE")
        Me.TxtMoneda3.Text = Me.detAjustes.Rows(Me.Linea - 1)("Cantidad")
        Me.TxtMoneda4.Text = Me.detAjustes.Rows(Me.Linea - 1)("Costo")
        Me.TxtMoneda6.Text = Me.detAjustes.Rows(Me.Linea - 1)("Total")
        Me.TxtMoneda18.Text = Me.detAjustes.Rows(Me.Linea - 1)("UltimoCosto")
        ' The column was created as "Costopromedio". The lookup still finds it because DataTable
        ' column names fall back to a case-insensitive match.
        Me.TxtMoneda19.Text = Me.detAjustes.Rows(Me.Linea - 1)("CostoPromedio")

        ' Totals are recalculated before the state changes, so they reflect the loaded line.
        Me.MakeTotales()
        Me.TextBox9.Focus()
        Me.EstadoDetalle = 2
    End Sub
#Region " Propiedades de la Pantalla"


#End Region

End Class
End Namespace

' Manages the form's look and start-up state for entering a voucher whose type code is 'CAN'. The
' background is a diagonal gradient between two colour pickers, and the chosen colour names are
' read from and written back to ElriVo.xml beside the executable, keyed by the form's Name. On
' load, Texto sets captions, fonts and key handlers, then Nuevo clears everything through Limpiar
' and LimpiarDetalle and fills default branches, voucher type, user and currency. HabilitarBotones
' and DeshabilitarBotones switch between browse mode and edit mode, and Salir reads that mode from
' cmdCancelar.Enabled to decide what Escape does.
Imports System.IO
Imports System.Reflection
Imports System.Xml

Namespace Stock
Partial Public Class Canjes
    Inherits System.Windows.Forms.Form

    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaint first so OnPaintBackground redraws the gradient with the new colour, then keep
        ' both colour names in Color1 and Color2, which _Closing writes to the XML file.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush = Nothing
        Try
            ' ForwardDiagonal runs the gradient from the top-left corner in TopLeftColor to the
            ' bottom-right corner in BottomRightColor. An empty client rectangle, as when the form
            ' is minimized, makes the brush constructor throw, and the Catch lets painting go on
            ' without a background.
            br = New _
            System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ handle, so it is released in Finally whether or not the fill
            ' succeeded.
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub

    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Any failure while rebuilding the grid style is ignored so that resizing never stops.
            MakeDataStyle()
        Catch ex As Exception
        End Try
        ' The gradient is sized to ClientRectangle, so the whole form is repainted after each size
        ' change.
        Me.Refresh()
    End Sub
    Private Sub Configuraciones()
        Dim executing As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim executionLocation As String = executing.Location
        'create a file information object using the path to the current executing assembly
        Dim currentDirectory As String = executionLocation
        'remove the file name from the path
        currentDirectory = System.IO.Path.GetDirectoryName(executionLocation)
        'create fileinfo class
        Dim fileInfo As FileInfo = New FileInfo(currentDirectory + "\ElriVo.xml")
        'create a document object
        Dim xdoc As XmlDocument = New XmlDocument()
        ' With no resolver, loading the file never fetches external DTDs or entities.
        xdoc.XmlResolver = Nothing
        'load the xml file with xml data
        xdoc.Load(fileInfo.FullName)
        Dim Nodo As XmlNode
        ' Only the children of configuration/Usuario are scanned. If either element is missing,
        ' the indexer returns Nothing and the loop fails.
        For Each Nodo In DirectCast(xdoc("configuration")("Usuario"), XmlNode)
            If Nodo.Name = "add" Then
                ' Keys are the form's Name plus "Color1" or "Color2", so each form keeps its own
                ' pair of entries in the shared file.
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color.FromName rebuilds the colour from the name that _Closing stored.
                    TopLeftColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Texto must run before Nuevo and only once per form, because it adds the KeyPress and
        ' KeyDown handlers. A second call would attach them twice.
        Texto()
        Nuevo()
    End Sub

    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim executing As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim executionLocation As String = executing.Location
        'create a file information object using the path to the current executing assembly
        Dim currentDirectory As String = executionLocation
        'remove the file name from the path
        currentDirectory = System.IO.Path.GetDirectoryName(executionLocation)
        'create fileinfo class
        Dim fileInfo As FileInfo = New FileInfo(currentDirectory + "\ElriVo.xml")
        'create a document object
        Dim xdoc As XmlDocument = New XmlDocument()
        xdoc.XmlResolver = Nothing
        'load the xml file with xml data
        xdoc.Load(fileInfo.FullName)
        Dim Nodo As XmlNode
        ' Only existing add entries are updated. If a key for this form is missing, nothing is
        ' added and that colour is not saved.
        For Each Nodo In DirectCast(xdoc("configuration")("Usuario"), XmlNode)
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back on each close, even when no value changed.
        xdoc.Save(fileInfo.FullName)

    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto, not through Handles.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Escape character. While editing, cmdCancelar is enabled and Escape cancels the
        ' edit; in browse mode it closes the form.
        If keyAscii = 27 Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets the header, detail and totals controls and both grids, then sets Estado and
    ''' EstadoDetalle back to 0.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Fecha1.ResetText()
        TextBox5.Text = ""

        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox36.Text = ""
        Fecha3.ResetText()
        TextBox10.Text = ""
        TextBox12.Text = ""
        Label29.Text = ""
        TextBox11.Text = ""
        Label23.Text = ""
        ' The grid's table styles are removed together with its source, so the detail grid shows
        ' nothing until it is bound again.
        detCanje.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        detOrdenCompra.Rows.Clear()
        dgOrdenCompra.DataSource = Nothing
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda8.Text = ""
        Me.TxtMoneda15.Text = ""
        Me.TxtMoneda18.Text = ""
        Label2.Text = ""
        Label3.Text = ""
        Label5.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        Label21.Text = ""
        TextBox9.Text = ""
        ' The save button's caption is left blank here; Nuevo and Modificar set it again.
        Me.cmdGrabar.Text = ""
        Estado = 0
        EstadoDetalle = 0
        ' Ends by replacing detOrdenCompra with a new empty table, which is why dgOrdenCompra's
        ' DataSource was cleared just before.
        MakeTableOrdenCompra()
    End Sub
    ''' <summary>
    ''' Builds a new detOrdenCompra with nine columns, in place of the existing table rather than
    ''' adding to it. Codes are Int64, while Monto is kept as text.
    ''' </summary>
    Private Sub MakeTableOrdenCompra()
        Dim dtLineas As DataColumn = New DataColumn("Lin", GetType(System.Int64))
        Dim dtOrdenCompra As DataColumn = New DataColumn("CodOrdenCompra", GetType(System.Int64))
        Dim dtCodComprobante As DataColumn = New DataColumn("CodComprobante", GetType(System.Int64))
        Dim dtComprobante As DataColumn = New DataColumn("Comprobante", GetType(System.String))
        Dim dtMonto As DataColumn = New DataColumn("Monto", GetType(System.String))
        Dim dtNumero As DataColumn = New DataColumn("Numero", GetType(System.String))
        Dim dtCodCompra As DataColumn = New DataColumn("codcompra", GetType(System.Int64))
        Dim dtNumCompra As DataColumn = New DataColumn("numcompra", GetType(System.String))
        Dim dtObs As DataColumn = New DataColumn("Observacion", GetType(System.String))

        detOrdenCompra = New DataTable("detOrdenCompra")
        detOrdenCompra.Columns.Add(dtLineas)
        detOrdenCompra.Columns.Add(dtOrdenCompra)
        detOrdenCompra.Columns.Add(dtCodComprobante)
        detOrdenCompra.Columns.Add(dtComprobante)
        detOrdenCompra.Columns.Add(dtMonto)
        detOrdenCompra.Columns.Add(dtNumero)
        detOrdenCompra.Columns.Add(dtCodCompra)
        detOrdenCompra.Columns.Add(dtNumCompra)
        detOrdenCompra.Columns.Add(dtObs)
    End Sub
    ''' <summary>
    ''' Adding a binding for a property that is already bound throws, so these bindings must be
    ''' cleared before the controls are bound to another record.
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
        TextBox9.DataBindings.Clear()
        TextBox36.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda8.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        ' Repaints the date picker so it stops showing the value from the old binding.
        Fecha1.Refresh()
        Fecha3.DataBindings.Clear()
        Label2.DataBindings.Clear()
        Label3.DataBindings.Clear()
        Label5.DataBindings.Clear()
        Label9.DataBindings.Clear()
        Label12.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        Label21.DataBindings.Clear()
        Label23.DataBindings.Clear()
    End Sub
    Private Sub LimpiarDetalle()
        '------------------------------------------------------
        'En esta funcion voy a limpiar los datos del detalle
        '------------------------------------------------------
        Volcar1.BringToFront()
        ' Puts Volcar1 and Borrar1 back on top of their overlapping partners, so the first button
        ' of each pair is the one that responds.
        Volcar2.SendToBack()
        Borrar1.BringToFront()
        Borrar2.SendToBack()
        ' Only the detail entry fields are cleared; the header fields and the grid rows stay as
        ' they are.
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox36.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda5.Text = ""
        Me.TxtMoneda8.Text = ""
        Fecha3.ResetText()
    End Sub
    Private Sub LimpiarDetalleNC()
        '------------------------------------------------------
        'En esta funcion voy a limpiar los datos del detalle
        '------------------------------------------------------
        TextBox14.Text = ""
        ' Clears the credit-note entry fields used by Panel3.
        TextBox15.Text = ""
        Me.TxtMoneda7.Text = ""
        TextBox17.Text = ""
        ' The code kept in the Tag is reset as well, so a cleared field does not keep the previous
        ' selection.
        TextBox17.Tag = 0
        Label31.Text = ""
    End Sub

    Private Sub Texto()
        ' Starts with three empty tables named CODIGO, DESCRIPCION and PRODUCTO.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")

        Label1.Text = "Origen*"
        Label24.Text = "Proveedor*"
        Label4.Text = "Sucursal*"
        Label6.Text = "Comprobante*"
        Label7.Text = "Número"
        Label8.Text = "Fecha*"
        Label10.Text = "Moneda*"
        Label11.Text = "Cotizacion"
        Label17.Text = "Producto*"
        Label15.Text = "Cantidad"
        Label14.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total"
        Label16.Text = "Observación"
        Label19.Text = "Vencimiento"
        Label20.Text = "Lote"
        Label29.Text = ""
        Label22.Text = "Transferencia Nro*"
        Label26.Text = "Nro Levante"
        CheckBox1.Text = "Cancelado"
        CheckBox1.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Bold)
        CheckBox1.ForeColor = Color.IndianRed

        ' The quantity field uses the decimal count set in Principal.CANDECIMALESCANTIDAD instead
        ' of the currency default.
        Me.TxtMoneda3.TxtMonedaDecimales = Principal.CANDECIMALESCANTIDAD

        'NO SE USA 23/07/24
        TextBox8.Visible = False
        ' These controls are hidden, but Limpiar still clears them, so they keep only empty
        ' values.
        TxtMoneda2.Visible = False
        TxtMoneda8.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        '-------------------------
        TextBox9.ReadOnly = False
        TextBox2.ReadOnly = False

        Label7.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TextBox4.ForeColor = Color.IndianRed
        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda6.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.ForeColor = Color.IndianRed


        Label29.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        Label29.ForeColor = Color.IndianRed
        ' Handlers are added here instead of with Handles, so they exist only after Texto has run.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones

    End Sub
    ''' <summary>
    ''' Browse mode: record navigation, search, new and delete are available, while save, cancel and
    ''' the Volcar and Borrar buttons are hidden or off.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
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
    ''' Edit mode: everything except save and cancel is locked, so the user can leave the record
    ''' only by saving or cancelling. This also makes Escape cancel instead of close.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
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
    Private Sub Nuevo()
        ' Everything is cleared before the defaults are filled in, so no value from a previous
        ' voucher stays.
        Limpiar()
        LimpiarDetalle()
        ' The origin branch is the current session's branch. Its code is kept in the Tag and its
        ' number and description are looked up in SUCURSAL.
        TextBox1.Tag = Principal.SucCodigo
        TextBox1.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), Principal.EmpCodigo)
        Label2.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(Principal.SucCodigo), Principal.EmpCodigo)

        ' The second branch always starts as branch code 13, with its number and description
        ' looked up the same way.
        TextBox2.Tag = 13
        TextBox2.Text = Principal.funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(TextBox2.Tag), Principal.EmpCodigo)
        Label3.Text = Principal.funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CStr(TextBox2.Tag), Principal.EmpCodigo)

        ' The voucher type code is read by its NUMTIPOCOMPRO 'CAN'. If no row matches, the Tag is
        ' Nothing and CStr turns it into an empty string for the lookups below.
        TextBox3.Tag = Principal.funcion.ExecuteScalar("SELECT CODCOMPROBANTE FROM TIPOCOMPROBANTE WHERE NUMTIPOCOMPRO ='CAN'")
        TextBox3.Text = Principal.funcion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), Principal.EmpCodigo)
        Label5.Text = Principal.funcion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", CStr(TextBox3.Tag), Principal.EmpCodigo)

        Estado = 0
        CheckBox1.Checked = False
        txtFocus.Text = "agregarNuevoDetalle()"


        ' Edit mode is entered before the save caption is set, because Limpiar left the caption
        ' blank.
        DeshabilitarBotones()
        ' The ampersand makes Alt+G a shortcut for the save button.
        Me.cmdGrabar.Text = "&Grabar"
        Fecha1.Text = Principal.funcion.Descripcion_Tabla("CONVERT(VARCHAR(10),GETDATE(),103)) AS DESCRIPCION ----", "---LOCO", "---LOCO", CStr(0), 1)
        Label12.Text = Principal.UsuDescripcion
        MonedaPredeterminada()
        Panel3.Visible = False ' Panel Nuevo N.C.
        ' Focus goes to TextBox11 so typing can begin as soon as the blank voucher is shown.
        TextBox11.Focus()
    End Sub

    Private Sub Modificar()
        ' Nothing changes unless the user answers Yes; the button state and caption stay as they
        ' were.
        If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Canje") = MsgBoxResult.Yes Then
            DeshabilitarBotones()
            ' The caption "&Grabar Mod." shows that the form is editing an existing voucher, not a
            ' new one.
            Me.cmdGrabar.Text = "&Grabar Mod."
            TextBox3.Focus()
        End If
    End Sub


End Class
End Namespace

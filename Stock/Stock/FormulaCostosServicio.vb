' Edits cost formulas for a service product as a Windows form. Each formula has a header (branch,
' voucher type and number, date, currency with two quotations, the service product) and component
' lines of products with quantity, costs and subtotal. Lines are kept in the in-memory table
' detAjustes, which feeds the grid and is handed whole to sentAjustes on insert, modify and
' delete. Browsing walks dtCodigo through the BindingContext, reloads it only when CargarDatos is
' True, and copies each record into the controls by binding and then unbinding at once. The hidden
' txtFocus box acts as a command slot for adding lines, and cmdGrabar's text and enabled state
' mark the editing mode that most handlers test.
Imports SentFormulaCosto.FormulaCosto
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
Imports System.Drawing.Printing
Imports System.Xml

Namespace Stock
Partial Public Class FormulaCostosServicio
    Inherits System.Windows.Forms.Form
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' Data-access object behind every load, insert, modify and delete of formulas and their lines,
    ''' and the product data lookup used when a line code is entered.
    ''' </summary>
    Dim sentAjustes As New SentFormulaCosto.FormulaCosto
    ''' <summary>
    ''' Names of the two gradient colours, set only when a colour picker changes and written back to
    ''' the configuration file in _Closing.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' One-based number of the detail line picked in the grid, read from its Lin column; 0 means no
    ''' line is picked. CargarLinea, MakeDataSet and EliminarDetalle index detAjustes with Linea -
    ''' 1.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' When True, the next VerificarDatos reloads the navigation list. Save, delete, cancel and
    ''' search set it so later browsing sees their changes.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Line-entry mode: 0 means the entry boxes add a new line, and 2 means they overwrite line
    ''' Linea. CargarLinea sets 2; MakeDataSet, EliminarDetalle and Limpiar put it back to 0.
    ''' </summary>
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' Formula codes for First/Previous/Next/Last browsing; its CODFORMULA column is bound to
    ''' TextBox1 so the current position becomes a code.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Header row of the formula being shown, read by code in AsignarDataBinds and
    ''' AsignarDataBindsBuscar.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Detail lines built by MakeTable. It is the grid's data source and is passed whole to
    ''' Insertar, Modificar and Eliminar.
    ''' </summary>
    Dim detAjustes As DataTable
    ''' <summary>
    ''' Product row (description, currency, last and average cost) read when a line code is
    ''' validated.
    ''' </summary>
    Dim dtDatos As DataTable
    Dim dtMoneda As DataTable
    ''' <summary>
    ''' Working values for turning a product's cost into the formula's currency in
    ''' TextBox9_Validated.
    ''' </summary>
    Dim costo, cotiproducto, cotizacion, cantidad As Decimal
    ''' <summary>
    ''' Candecimales is the number of decimals for amounts in the formula's currency, either 0 or
    ''' CANDECIMALESIMPORTE, set by DecimalMoneda. Subtotals are rounded to it and it is handed to
    ''' the printed report.
    ''' </summary>
    Dim Candecimales, Decimales As Integer
    ''' <summary>
    ''' Branch that the chosen branch belongs to, or the chosen branch itself when it has none. It
    ''' is set in txtNumSucursal_Validated and keys the DETPC lookups and the insert.
    ''' </summary>
    Dim codSucursalPertenece As Long
    Dim sentFuncion As New Funcion.Funcion

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' The order matters: MakeTable must build detAjustes before Limpiar clears its rows, and
    ''' Configuraciones then applies the saved gradient colours.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MakeTable()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub
#End Region

    ''' <summary>
    ''' Repaints with the new gradient and keeps both colour names so _Closing can store them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor. Any
    ''' drawing error is swallowed, and the brush is disposed in Finally only if it was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        Try
            br = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
        Catch
        Finally
            If Not (br Is Nothing) Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The grid style is rebuilt on resize because the description column's width follows the form
    ''' width. Errors there are ignored, and Refresh redraws the gradient for the new size.
    ''' </summary>
    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

#Region "Cargar Configuraciones "

    ''' <summary>
    ''' Reads the XML configuration file kept in the same folder as the running assembly. Every
    ''' "add" node under configuration/Usuario whose key is the form's Name followed by Color1 or
    ''' Color2 sets the matching gradient colour through Color.FromName. A missing file or section
    ''' makes Load or the element lookup throw.
    ''' </summary>
    Private Sub Configuraciones()
        'Determinamos donde se encuentra el archivo de configuracion
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = ensamblado.Location
        Dim sConfigFile As String = ubicacion
        sConfigFile = System.IO.Path.GetDirectoryName(ubicacion)

        'Establecemos el archivo de configuracion.
        Dim fConfig As New System.IO.FileInfo(sConfigFile + "\ElriVo.xml")

        'Leemos el contenido del archivo de configuracion.
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(fConfig.FullName)

        Dim node As XmlNode
        ' Only child nodes named "add" are looked at; other nodes in the section are passed over.
        For Each node In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

#End Region

    ''' <summary>
    ''' Texto creates the lookup tables, sets labels and formats, and hooks the form-wide key
    ''' handlers. Nuevo then opens the form ready to enter a new formula.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

#Region "Guardar Configuraciones"
    ''' <summary>
    ''' Writes Color1 and Color2 into the value attributes of the matching "add" nodes and saves the
    ''' file again. Keys that are not already present are not added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'Determinamos donde se encuentra el archivo de configuracion
        Dim ensamblado As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = ensamblado.Location
        Dim sConfigFile As String = ubicacion
        sConfigFile = System.IO.Path.GetDirectoryName(ubicacion)

        'Establecemos el archivo de configuracion.
        Dim fConfig As New System.IO.FileInfo(sConfigFile + "\ElriVo.xml")

        'Leemos el contenido del archivo de configuracion.
        Dim xmlDoc As New XmlDocument()
        xmlDoc.Load(fConfig.FullName)

        Dim node As XmlNode
        For Each node In xmlDoc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    'le cambiamos el valor
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Guarda el archivo.
        xmlDoc.Save(fConfig.FullName)

    End Sub

#End Region

    ''' <summary>
    ''' Escape (code 27) cancels the edit in progress when Cancel is available, otherwise it closes
    ''' the form. Texto attaches it to the form's KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then
            If cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets header, totals and detail. If SucCodigoPertenece is the string "NULL", the user's own
    ''' branch SucCodigo is shown and stays editable. Otherwise the owning branch is shown read-only
    ''' and focus goes straight to the voucher type.
    ''' </summary>
    Sub Limpiar()

        If SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            txtNumSucursal.Tag = SucCodigo
            txtNumSucursal.Focus()
        Else
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
            txtNumSucursal.Tag = SucCodigoPertenece
            txtNumSucursal.ReadOnly = True
            TextBox3.Focus()
        End If
        ' The branch description is looked up by the branch number just placed in the box, not by
        ' its code.
        lblDescripSucursal.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
        TextBox1.Text = ""
        TextBox3.Text = ""
        Textbox4.Text = ""
        TextBox6.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        ' Rows are cleared in place; detAjustes must already exist, which the constructor ensures
        ' by calling MakeTable first.
        detAjustes.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""

        Label7.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label12.Text = ""
        ' cmdGrabar's text doubles as the mode flag: empty when browsing, "&Grabar" for a new
        ' formula and "&Grabar Mod." for a change. Grabar and TextBox3_Validated branch on it.
        Me.cmdGrabar.Text = ""
        ' Back to adding lines, so a line picked earlier is not overwritten.
        EstadoDetalle = 0

        ' txtFocus and the hidden amount boxes go behind the visible controls so they never cover
        ' them.
        txtFocus.SendToBack()
        TxtMoneda2.SendToBack()
        TxtMoneda15.SendToBack()
        TxtMoneda18.SendToBack()
        TxtMoneda4.SendToBack()

        ' Also resets the line-entry boxes and the add-line icons.
        limpiarDetalle()
    End Sub

    ''' <summary>
    ''' Drops every binding on the header controls. AsignarDataBinds calls it both before binding,
    ''' so no old bindings pile up, and after, so the controls keep plain values that no longer
    ''' follow the table.
    ''' </summary>
    Private Sub LimpiarDatabinds()

        TextBox1.DataBindings.Clear()
        txtNumSucursal.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        lblDescripSucursal.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label12.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Same as LimpiarDatabinds for the amount boxes, kept apart because MonedaCotizacion clears
    ''' only the two quotation boxes itself.
    ''' </summary>
    Private Sub LimpiarDatabindsMoneda()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Empties the line-entry boxes (code, description, quantity, converted cost, average cost,
    ''' subtotal) and puts the add-line icon pair back with Volcar1 in front.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda6.Text = ""
    End Sub

    ''' <summary>
    ''' Creates the navigation, header and product tables, fills the label texts, and sets the
    ''' quantity box to CANDECIMALESCANTIDAD decimals and the average-cost box to 5. It hides the
    ''' code box, the second quotation and the product quotation, last-cost and converted-cost
    ''' boxes, which are still filled and read by code.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")

        Label5.Text = "Sucursal*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label6.Text = "Moneda*"
        Label9.Text = "Cotización"
        Label8.Text = "Producto*"
        Label10.Text = "Cantidad"
        Label11.Text = "Costo"
        Label13.Text = "Sub Total"
        Label18.Text = "Total"
        Label28.Text = "Servicio*"

        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = 5
        TextBox1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda4.Visible = False
        Label3.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed

        Label18.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.ForeColor = Color.IndianRed
        ' Salir and Opciones are attached here, on the form itself, so Escape and F9 are handled
        ' form-wide.
        AddHandler KeyPress, AddressOf Salir
        AddHandler KeyDown, AddressOf Opciones
    End Sub

    ''' <summary>
    ''' Browsing state: navigation, new, modify, delete and search are on, save and cancel off, and
    ''' the line add/delete icons hidden. Many handlers treat cmdGrabar.Enabled as "editing", so
    ''' this and DeshabilitarBotones must stay exact opposites.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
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
    ''' Editing state, the mirror of HabilitarBotones: only save and cancel are active and the line
    ''' icons are shown.
    ''' </summary>
    Sub DeshabilitarBotones()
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

    ''' <summary>
    ''' Locks branch, voucher type and number while an existing formula is changed, so the keys of
    ''' the stored record stay as they are.
    ''' </summary>
    Sub DeshabilitarCampos()
        txtNumSucursal.ReadOnly = True
        TextBox3.Enabled = False
        TextBox3.ReadOnly = True
        Textbox4.Enabled = False
        Textbox4.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Unlocks the key fields again after a save or cancel.
    ''' </summary>
    Sub HabilitarCampos()
        txtNumSucursal.ReadOnly = False
        TextBox3.Enabled = True
        TextBox3.ReadOnly = False
        Textbox4.Enabled = True
        Textbox4.ReadOnly = False
    End Sub

    ''' <summary>
    ''' Starts a new formula. It clears the form and puts the user's branch in place, then runs the
    ''' branch validation so codSucursalPertenece is set before a voucher type is chosen. It takes
    ''' today's date, loads the default currency with its quotations, and switches to editing with
    ''' "&amp;Grabar".
    ''' </summary>
    Private Sub Nuevo()

        Limpiar()
        txtNumSucursal.Tag = SucCodigo
        txtNumSucursal.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        lblDescripSucursal.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        ' Called directly with Nothing for both arguments; the handler reads only the controls,
        ' not sender or e.
        txtNumSucursal_Validated(Nothing, Nothing)
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        ' Primes the command slot so the first time focus reaches txtFocus it starts an empty
        ' line.
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        Label12.Text = Principal.UsuDescripcion
        txtNumSucursal.Focus()

    End Sub

    ''' <summary>
    ''' After confirmation, switches to editing in "&amp;Grabar Mod." mode with the key fields
    ''' locked and focus on the line product code.
    ''' </summary>
    Private Sub Modificar()
        If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            Call DeshabilitarBotones()
            Call DeshabilitarCampos()
            Me.cmdGrabar.Text = "&Grabar Mod."
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, showing its message and
    ''' focusing that field. Once everything passes, it inserts or modifies depending on cmdGrabar's
    ''' text. It then returns to browsing, marks the list for reload and offers to print.
    ''' </summary>
    Private Sub Grabar()
        If txtNumSucursal.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            txtNumSucursal.Focus()
        ElseIf TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            TextBox3.Focus()
        ElseIf Textbox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            Textbox4.Focus()
        ElseIf TextBox7.Tag = 0 Then
            Mensaje("Ingrese un concepto", WinPopup1)
            TextBox7.Focus()
        ElseIf TextBox6.Tag = 0 Then
            Mensaje("No existe una Moneda Predeterminada", WinPopup1)
            TextBox6.Focus()
        ElseIf TxtMoneda1.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda1.Focus()
        ElseIf Val(TxtMoneda1.Text) = 0.0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text = "" Then
            Mensaje("Ingrese una Cotizacion", WinPopup1)
            TxtMoneda2.Focus()
        ElseIf Val(TxtMoneda2.Text) = 0.0 Then
            Mensaje("La cotizacion no puede ser 0", WinPopup1)
            TxtMoneda2.Focus()
        ElseIf detAjustes.Rows.Count = 0 Then
            Mensaje("El comprobante número " + Textbox4.Text + " no contiene lineas de Detalle ", WinPopup1)
            TextBox9.Focus()
        Else
            If Me.cmdGrabar.Text = "&Grabar" Then
                ' The insert returns the new formula code, which goes into the hidden TextBox1; 0
                ' means nothing was stored.
                TextBox1.Text = sentAjustes.Insertar(codSucursalPertenece, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(txtNumSucursal.Tag), CInt(TextBox3.Tag), Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, TxtMoneda12.TxtMonedaBase, detAjustes, IpMaquina)
                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                Else
                    ' The number actually stored is looked up by the new code. If it differs from
                    ' the typed one, for example because another station took that number, the
                    ' shown number is replaced and the user is told which one was used.
                    Textbox4.Tag = funcion.Descripcion_Tabla("NUMAJUSTE", "AJUSTE", "CODAJUSTE", TextBox1.Text, EmpCodigo)
                    If Textbox4.Text <> Textbox4.Tag Then
                        Textbox4.Text = Textbox4.Tag
                        Call Mensaje("Registro grabado con Numero " + Textbox4.Text, WinPopup1)
                    Else
                        Call Mensaje("Registro grabado correctamente", WinPopup1)
                    End If
                End If
            Else


                ' Modificar reports success as a Boolean; on False the form stays in editing mode
                ' so the user can retry.
                If sentAjustes.Modificar(TextBox1.Text, TextBox6.Tag, UsuCodigo, EmpCodigo, Val(txtNumSucursal.Tag), TextBox3.Tag, Textbox4.Text, Fecha1.FechaCadena, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TextBox7.Tag, TxtMoneda12.TxtMonedaBase, detAjustes) = False Then
                    Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                End If
                Call Mensaje("Registro modificado correctamente", WinPopup1)
            End If
            Call HabilitarBotones()
            Call HabilitarCampos()
            cmdNuevo.Focus()
            CargarDatos = True

            ' A modify only restores the button text. A new formula is reloaded by its code so the
            ' form shows the stored header and lines.
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                AsignarDataBindsBuscar((CLng(TextBox1.Text)))
            End If

            ' Printing is offered after both insert and modify, using the code now in TextBox1.
            ImprimirComprobante()

        End If
    End Sub

    ''' <summary>
    ''' On confirmation, clears the form, returns to browsing, and forces VerificarDatos to reload
    ''' the list and show the record at the current position.
    ''' </summary>
    Private Sub Cancelar()

        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Call Limpiar()
            Call HabilitarBotones()
            Call HabilitarCampos()
            CargarDatos = True
            VerificarDatos()
            Me.cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Does nothing when no formula is loaded (code 0). A formula referenced by any sale in
    ''' VENTAAJUSTEFORMULA cannot be deleted. Otherwise, after confirmation, the header values and
    ''' detAjustes are handed to Eliminar and the list is reloaded on success.
    ''' </summary>
    Private Sub Eliminar()
        If Val(TextBox1.Text) = 0 Then Exit Sub
        Dim lineaDetalle As Integer
        If funcion.Validar_Tabla("CODVENTA", "VENTAAJUSTEFORMULA", "CODFORMULA", TextBox1.Text, EmpCodigo) > 0 Then
            Mensaje("Ya existe(n) venta(s) asociada(s) a ésta fórmula. No se puede eliminar", WinPopup1)
        Else
            If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                If sentAjustes.Eliminar(Val(TextBox1.Text), Val(txtNumSucursal.Tag), detAjustes, lineaDetalle, EmpCodigo, TextBox3.Tag, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, Fecha1.FechaCadena, TextBox6.Tag, UsuCodigo, Textbox4.Text) = True Then
                    Call Mensaje("Registro eliminado correctamente", WinPopup1)
                    Call Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    limpiarDetalle()
                Else
                    Call Mensaje("El registro no se ha eliminado", WinPopup1)
                End If
            End If
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each navigation step first makes sure dtCodigo is loaded, then moves the CurrencyManager
    ''' position. The manager keeps the position inside the list, so Previous on the first row stays
    ''' there. AsignarDataBinds then shows the formula at that position.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() = 0
        AsignarDataBinds()
    End Sub

    Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position + 1
        AsignarDataBinds()
    End Sub

    Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Position - 1
        AsignarDataBinds()
    End Sub

    Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the search dialog over formulas joined with voucher types, products and branches. Each
    ''' entry shows voucher type, number and product, with product and date as extra columns, and
    ''' CODFORMULA is the key. A key of "0" means nothing was chosen; otherwise that formula is
    ''' loaded and the list is marked for reload.
    ''' </summary>
    Public Sub Buscar()
        Buscar_Tabla("FORMULACOSTO A INNER JOIN TIPOCOMPROBANTE TC ON A.CODCOMPROBANTE = TC.CODCOMPROBANTE " & _
                   " INNER JOIN PRODUCTOS C ON A.CODPRODUCTO = C.CODPRODUCTO " & _
                   " INNER JOIN SUCURSAL S ON S.CODSUCURSAL = A.CODSUCURSAL", " RTRIM(TC.NUMTIPOCOMPRO) + ' ' + RTRIM(NUMFORMULA) + ' - ' + RTRIM(C.DESPRODUCTO)", " CODFORMULA", "RTRIM(NUMFORMULA)", "Buscar Ajuste", " A.CODEMPRESA = ", "", "", "C.CODIGOBARRA + ' - ' + C.DESPRODUCTO ", "Producto", " CONVERT(VARCHAR(10),FECHAFORMULA,103)", "Fecha", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(Val(TextBox1.Text)))
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Reloads the navigation list only when CargarDatos is True. When the user's branch belongs to
    ''' another branch, the list is limited to that branch and the branch box is locked. It then
    ''' shows the current record and clears the flag.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            If SucCodigoPertenece = "NULL" Then
                dtCodigo = sentAjustes.DsRecorrerCodigo(EmpCodigo)
            Else
                dtCodigo = sentAjustes.DsRecorrerCodigoSucursalPertenece(EmpCodigo, SucCodigoPertenece)
                txtNumSucursal.ReadOnly = True
            End If
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binding TextBox1 to dtCodigo turns the current position into a formula code. That code's
    ''' header is read into dtDescripcion, and each control is bound to one column to copy the
    ''' values of its first row. The bindings are then cleared so the controls hold plain, editable
    ''' values. Finally the lines are loaded for the same code.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Text", dtCodigo, "CODFORMULA"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentAjustes.DsRecorrerDescripcion(Val(TextBox1.Text))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        lblDescripSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORMULA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAFORMULA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        ' Decimals must be set after TextBox6.Tag receives the record's currency and before the
        ' quotations are bound, so they are shown with that currency's precision.
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' Each value is passed back through TextoSQL, as is done everywhere after an amount box is
        ' set directly.
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' Same copy-then-unbind loading as AsignarDataBinds, but for a code already written into
    ''' TextBox1 by Buscar or Grabar, without moving the navigation position.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentAjustes.DsRecorrerDescripcion(Val(TextBox1.Text))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        lblDescripSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOCOMPRO"))
        TextBox3.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOMPROBANTE"))
        Label20.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOMPROBANTE"))
        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMFORMULA"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAFORMULA"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        DecimalMoneda()
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION1"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "COTIZACION2"))

        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)
        CargarDetalle()
    End Sub

    ''' <summary>
    ''' After confirmation, uses nomImpresora, which TextBox3_Validated normally fills. While it is
    ''' empty the user may retry: the printer is looked up in DETPC for branch, voucher type and
    ''' this machine's IP, and is reset to empty if PrinterSettings.IsValid rejects it, which asks
    ''' again. Cancel leaves the loop and nothing is printed.
    ''' </summary>
    Private Sub ImprimirComprobante()
        If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then


            Dim doc As PrintDocument
            Do While nomImpresora = ""
                Mensaje("No ha seleccionado una impresora", WinPopup1)
                If MsgBox("Ingrese un nombre de impresora... Seleccione OK para imprimir", MsgBoxStyle.Critical + MsgBoxStyle.OkCancel, "Impresión de Comprobante") = MsgBoxResult.Ok Then
                    ' The condition text ends in " AND IP" and IpMaquina is passed as the value,
                    ' the same shape as the other DETPC lookups in TextBox3_Validated.
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & txtNumSucursal.Tag & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    doc = New PrintDocument
                    doc.PrinterSettings.PrinterName = nomImpresora
                    If Not doc.PrinterSettings.IsValid Then
                        Mensaje("La impresora especificada no es válida", WinPopup1)
                        nomImpresora = ""
                    End If
                    doc.Dispose()
                Else
                    Exit Do
                End If
            Loop
            If nomImpresora = "" Then
                Mensaje("Comprobante no impreso", WinPopup1)
            Else
                Mensaje("Imprimiendo comprobante", WinPopup1)
                ' One copy of the formula report is printed, filled from the stored formula by its
                ' code and with Candecimales decimals for amounts.
                reporte = New Reportes.impFormulaCosto
                reporte.SetDataSource(informe.ImpFormulaCosto(CLng(Val(TextBox1.Text)), Candecimales))
                reporte.PrintOptions.PrinterName = nomImpresora
                reporte.PrintToPrinter(1, False, 0, 0)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Loads the company's default currency into TextBox6 and Label7 from the first row of the
    ''' returned table, then its quotations. Any failure, including a table with no rows, shows a
    ''' message and runs Cancelar.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            dtMoneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox6.Tag = dtMoneda.Rows(0).Item("CODMONEDA")
            TextBox6.Text = dtMoneda.Rows(0).Item("NUMMONEDA")
            Label7.Text = dtMoneda.Rows(0).Item("DESMONEDA")
            MonedaCotizacion()
        Catch
            Mensaje("No existe moneda predeterminada", WinPopup1)
            Cancelar()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Quotations get CANDECIMALESIMPORTE decimals, or 0 when DecimalPrincipal returns False for
    ''' the company. Amounts in the formula currency get 0 decimals when that currency's DECIMALES
    ''' is "0", otherwise CANDECIMALESIMPORTE. For example, with 0 decimals a line of 3 at cost 12.6
    ''' gives a subtotal of 38 instead of 37.80.
    ''' </summary>
    Private Sub DecimalMoneda()

        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox6.Tag, EmpCodigo) = "0" Then
            Candecimales = 0
        Else
            Candecimales = CANDECIMALESIMPORTE
        End If
        TxtMoneda4.TxtMonedaDecimales = Candecimales
        TxtMoneda6.TxtMonedaDecimales = Candecimales
        TxtMoneda12.TxtMonedaDecimales = Candecimales

    End Sub

    ''' <summary>
    ''' Both quotations are first set to "0", so a failed lookup leaves "0" and triggers the warning
    ''' in Finally. Binding the boxes to the dataset's Cotizacion1venta and Cotizacion2venta columns
    ''' and clearing the binding right away copies the first row's values into their Text.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            TxtMoneda1.Text = "0"
            TxtMoneda2.Text = "0"

            DecimalMoneda()

            Dim dsCotiMoneda As New DataSet
            dsCotiMoneda = funcion.Moneda_Cotizacion(EmpCodigo, TextBox6.Tag, Fecha1.FechaCadena)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsCotiMoneda, "Table.Cotizacion1venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dsCotiMoneda, "Table.Cotizacion2venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)


        Catch
        Finally
            ' Runs after success or failure alike: either quotation still at "0" means none exists
            ' for the date, and the user is asked to type one.
            If TxtMoneda1.Text = "0" Or TxtMoneda2.Text = "0" Then
                Mensaje("No existe una cotización cargada para la fecha " + Fecha1.FechaCadena + " , por favor ingrese una", WinPopup1)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Puts the first selling quotation of the line product's currency (TextBox10.Tag) on the
    ''' form's date into the hidden TxtMoneda15, using the same bind-and-clear copy. It has no Try,
    ''' so lookup errors go to the caller.
    ''' </summary>
    Private Sub CotizacionMonedaProducto()

        Dim dsCotiMoneda As New DataSet
        dsCotiMoneda = funcion.Moneda_Cotizacion(EmpCodigo, TextBox10.Tag, Fecha1.FechaCadena)

        TxtMoneda15.DataBindings.Clear()
        TxtMoneda15.DataBindings.Add(New Binding("Text", dsCotiMoneda, "Table.Cotizacion1Venta"))
        TxtMoneda15.DataBindings.Clear()

        TxtMoneda15.TextoSQL(TxtMoneda15.Text)

    End Sub

    ''' <summary>
    ''' Sets the decimals of the hidden product quotation and last-cost boxes from the DECIMALES
    ''' value of the line product's currency, choosing CANDECIMALESIMPORTE or 0.
    ''' </summary>
    Sub DecimalCotizacionProducto()
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox10.Tag, EmpCodigo) Then
            TxtMoneda15.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda18.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Else
            TxtMoneda15.TxtMonedaDecimales = 0
            TxtMoneda18.TxtMonedaDecimales = 0
        End If
    End Sub

#Region " Botones "

    ''' <summary>
    ''' Toolbar buttons only forward to the matching action method.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Adding a line goes through the command slot: "linea" tells txtFocus_GotFocus to run
    ''' agregarDetalle.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Volcar2.Click
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the line picked in the grid.
    ''' </summary>
    Private Sub Borrar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub

    ''' <summary>
    ''' Hover swaps icon pairs: while the mouse is over Borrar1 or Volcar1 the second image shows,
    ''' and leaving restores the first.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Borrar1.MouseLeave
        Borrar1.Visible = True
        Borrar2.Visible = False
    End Sub

    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove

        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Volcar1.MouseLeave

        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

#End Region

#Region "Función de las Teclas"

    ''' <summary>
    ''' Enter (13) moves to the line product code. "*" (42) opens a search over products whose
    ''' ACTUALIZARSTOCK is 0 and fills code, number and description from the choice; the key is
    ''' swallowed so "*" never reaches the box. A NUL character (0) is swallowed as well.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox9.Focus()
        End If
        If tecla = 42 Then
            'Consulto poniendo el nombre del botón que abre el buscador
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Insumos", "ACTUALIZARSTOCK = 0 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox7.Tag = MdBuscador.Campo_clave_tablas
                TextBox7.Text = MdBuscador.Campo_numero_tablas
                Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The branch search opens only while the box is editable; Limpiar and VerificarDatos lock it
    ''' when the user's branch has an owning branch.
    ''' </summary>
    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox3.Focus()
        End If
        If tecla = 42 And txtNumSucursal.ReadOnly = False Then
            'Consulto poniendo el nombre del botón que abre el buscador
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                txtNumSucursal.Tag = MdBuscador.Campo_clave_tablas
                txtNumSucursal.Text = MdBuscador.Campo_numero_tablas
                lblDescripSucursal.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' "*" picks the voucher type from a search. Its Validated handler then proposes the next
    ''' number.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Textbox4.Focus()
        End If
        If tecla = 42 Then
            'Consulto poniendo el nombre del botón que abre el buscador
            Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                TextBox3.Tag = MdBuscador.Campo_clave_tablas
                TextBox3.Text = MdBuscador.Campo_numero_tablas
                Label20.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox4.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            Fecha1.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub


    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox7.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' "*" searches active products with ACTUALIZARSTOCK 1, and only while editing; the key is
    ''' swallowed either way. Enter moves on to the quantity.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 42 Then
            If Me.cmdGrabar.Enabled Then
                'Consulto poniendo el nombre del botón que abre el buscador
                Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND ACTUALIZARSTOCK = 1 AND CODEMPRESA = ", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox9.Tag = MdBuscador.Campo_clave_tablas
                    TextBox9.Text = MdBuscador.Campo_numero_tablas
                    TextBox10.Text = MdBuscador.Campo_descripcion_tablas

                End If
            End If
            e.Handled = True
        End If

        If tecla = 13 Then
            TxtMoneda3.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            TxtMoneda3.Focus()
        End If

        If tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TxtMoneda19.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the average cost is the usual way to add the line: it sets the "linea" command and
    ''' moves focus to txtFocus.
    ''' </summary>
    Private Sub txtmoneda19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda19.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the subtotal also adds the line through the command slot.
    ''' </summary>
    Private Sub txtmoneda6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 13 Then
            txtFocus.Text = "linea"
            txtFocus.Focus()

        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

#End Region

#Region "Función de Key Down"

    ''' <summary>
    ''' Up and Down arrows move between the entry fields in the same order as Enter.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown

        Select Case e.KeyCode

            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TxtMoneda3.Focus()

        End Select

    End Sub

    Private Sub txtmoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TxtMoneda19.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down on the last line field wraps to the product code, ready for the next line.
    ''' </summary>
    Private Sub txtmoneda19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda3.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub txtmoneda6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda19.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNumSucursal.Focus()
            Case Keys.Down
                Textbox4.Focus()
        End Select
    End Sub


    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textbox4.KeyDown

    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Textbox4.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown

    End Sub

    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

#End Region

#Region "Función Validated"


    ''' <summary>
    ''' For a non-empty code it resolves the product among active ones by appending the condition to
    ''' the company argument. A product code that is already on another line is refused. It then
    ''' loads the product's description, currency, last cost and average cost, converted into the
    ''' formula's currency. An empty code clears the entry and moves focus to Save.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text <> "" Then
            TextBox9.Tag = funcion.Validar_Tabla("CODPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox9.Text, EmpCodigo & "AND PRODUCTOACTIVO = 1")

            If Val(TextBox9.Tag) <> 0 Then
                Dim i As Integer

                Dim totalLineas As Integer
                totalLineas = detAjustes.Rows.Count
                For i = 1 To totalLineas
                    If EstadoDetalle = 2 And i <> Me.Linea Then
                        If detAjustes.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detAjustes.Rows(i - 1).Item("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle...!", WinPopup1)
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Next

                dtDatos = sentAjustes.ProductoDatos(TextBox9.Tag)
                TextBox10.Text = dtDatos.Rows(0).Item("DESPRODUCTO")
                TextBox10.Tag = dtDatos.Rows(0).Item("CODMONEDA")

                ' Decimals must be set before the quotation is copied into TxtMoneda15.
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda18.Text = CDec(dtDatos.Rows(0).Item("ULTIMOCOSTO"))
                TxtMoneda19.Text = CDec(dtDatos.Rows(0).Item("COSTOPP"))
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)

                ' When the product's currency differs from the formula's, each cost becomes cost ×
                ' product quotation / formula quotation. An average cost of 10 with a product
                ' quotation of 4 and a formula quotation of 1 gives 40. Both the converted cost
                ' and the average-cost box get that value, and the last cost is converted the same
                ' way.
                If TextBox10.Tag <> TextBox6.Tag Then
                    costo = TxtMoneda19.Text
                    cotiproducto = TxtMoneda15.Text
                    cotizacion = TxtMoneda1.Text
                    ' A formula quotation of 0 would divide by zero, so the line is dropped and
                    ' the user is sent to the quotation.
                    If cotizacion = 0 Then
                        Mensaje("La cotizacion no puede ser 0", WinPopup1)
                        limpiarDetalle()
                        TxtMoneda1.Focus()
                        Exit Sub
                    End If
                    TxtMoneda4.TextoSQL((costo * cotiproducto) / cotizacion)
                    costo = TxtMoneda18.Text

                    TxtMoneda18.TextoSQL((costo * cotiproducto) / cotizacion)
                    TxtMoneda19.Text = CDec(TxtMoneda4.Text)
                    TxtMoneda19.TextoSQL(TxtMoneda4.Text)
                Else
                    ' Same currency: the average cost is used as the line cost unchanged.
                    TxtMoneda4.Text = CDec(TxtMoneda19.Text)
                    TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                End If

            Else
                Mensaje("El codigo de producto no existe", WinPopup1)
                limpiarDetalle()
                TextBox9.Focus()
            End If

        Else
            limpiarDetalle()
            Me.cmdGrabar.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows whatever message the date control prepared while validating itself.
    ''' </summary>
    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, WinPopup1)
    End Sub

    ''' <summary>
    ''' After the shared validation, works out the owning branch. ISNULL turns a missing owner into
    ''' 0, and then the branch's own code is used. A branch 5 owned by 2 gives 2; branch 2 with no
    ''' owner also gives 2.
    ''' </summary>
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, txtNumSucursal, lblDescripSucursal, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If txtNumSucursal.Text <> "" Then
            codSucursalPertenece = funcion.Validar_Tabla("ISNULL(CODSUCURSALPERTENECE, 0)", "SUCURSAL", "CODSUCURSAL", Val(txtNumSucursal.Tag), EmpCodigo)
            If codSucursalPertenece = 0 Then codSucursalPertenece = txtNumSucursal.Tag
        End If
    End Sub

    ''' <summary>
    ''' Only for a new formula in editing mode with an editable voucher type. It reads this
    ''' machine's printer and last used number from DETPC for the owning branch and voucher type,
    ''' and proposes the next number. With ULTIMO 150 and RANGO2 200 it proposes 151; with ULTIMO
    ''' 200 the 201 is past the range, so the number is blanked.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox3, Label20, "CODCOMPROBANTE", "TIPOCOMPROBANTE", "DESCOMPROBANTE", "NUMTIPOCOMPRO", EmpCodigo), WinPopup1)
        If Me.cmdGrabar.Enabled = True And TextBox3.ReadOnly = False And Me.cmdGrabar.Text <> "&Grabar Mod." Then
            If Not (TextBox3.Tag = 0) Then
                nomImpresora = ""
                Try
                    nomImpresora = funcion.Descripcion_Tabla("IMPRESORA", "DETPC", "CODSUCURSAL = " & CType(codSucursalPertenece, String) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    If funcion.Validar_Tabla_cod_string("ULTIMO", "DETPC", "CODSUCURSAL = " & CType(codSucursalPertenece, String) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                        Textbox4.Text = funcion.Descripcion_Tabla("ULTIMO", "DETPC", "CODSUCURSAL = " & CType(codSucursalPertenece, String) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo)
                    Else
                        Textbox4.Text = ""
                    End If
                    If Textbox4.Text <> "" Then
                        Textbox4.Text = Val(Textbox4.Text) + 1
                        If Val(Textbox4.Text) > funcion.Validar_Tabla("RANGO2", "DETPC", "CODSUCURSAL = " & CType(codSucursalPertenece, String) & " AND CODCOMPROBANTE = " & TextBox3.Tag & " AND IP", IpMaquina, EmpCodigo) Then
                            Textbox4.Text = ""
                        End If
                    End If
                Catch
                    Mensaje("A ocurrido un error con el nombre de impresora y el último número de comprobante", WinPopup1)
                    nomImpresora = ""
                    TextBox3.Tag = 0
                    TextBox3.Text = ""
                    Label20.Text = ""
                    Textbox4.Text = ""
                Finally
                    If Textbox4.Text = "" Then
                        Mensaje("Este comprobante no tiene un rango de número asignado", WinPopup1)
                    Else
                        If nomImpresora = "" Or nomImpresora = "0" Then
                            Mensaje("Esta maquina no tiene definida una impresora válida", WinPopup1)
                        Else
                            Dim doc As New PrintDocument
                            doc.PrinterSettings.PrinterName = nomImpresora

                            ' verifica que la impresora no sea incorrecta
                            If Not doc.PrinterSettings.IsValid Then
                                Mensaje("La impresora especificada no es válida", WinPopup1)
                                nomImpresora = ""
                            End If
                            doc.Dispose()
                        End If
                    End If
                End Try
            Else
                nomImpresora = ""
                Textbox4.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' While editing, refuses a number already used by another formula of the same voucher type,
    ''' then clears it and keeps focus there.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If funcion.Validar_Tabla("CODFORMULA", "FORMULACOSTO", "CODCOMPROBANTE = " & TextBox3.Tag & " " & "AND NUMFORMULA", Textbox4.Text, EmpCodigo) > 0 Then
                Mensaje("Número de comprobante ya existe", WinPopup1)
                Textbox4.Text = ""
                Textbox4.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A service product may have only one formula. If a formula for it exists and is not the one
    ''' loaded, the product is rejected. Editing formula 7 for its own product passes; a new formula
    ''' (code 0) for a product that already has formula 3 is refused.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, TextBox7, Label29, "CODPRODUCTO", "PRODUCTOS", "DESPRODUCTO", "CODIGOBARRA", EmpCodigo), WinPopup1)
        If Me.cmdGrabar.Enabled = True Then
            Dim codFormula As Long = funcion.Validar_Tabla("CODFORMULA", "FORMULACOSTO", "CODPRODUCTO", TextBox7.Tag, EmpCodigo)
            If codFormula > 0 And codFormula <> Val(TextBox1.Text) Then
                Mensaje("Servicio ya tiene una formula asignada", WinPopup1)
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label29.Text = ""
                TextBox7.Focus()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Subtotal is quantity × average cost, rounded to Candecimales. With 2 decimals, 2.5 × 12.345
    ''' = 30.8625 gives 30.86. Nothing is computed while either box is empty.
    ''' </summary>
    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

        If TxtMoneda3.Text = "" Or TxtMoneda19.Text = "" Then
            Exit Sub
        End If

        Dim cantidad, cotizacion, costo As Decimal

        cantidad = TxtMoneda3.Text
        If Me.cmdGrabar.Enabled Then

        End If
        costo = TxtMoneda19.Text

        TxtMoneda6.TextoSQL(Math.Round(cantidad * costo, Candecimales))

    End Sub

    ''' <summary>
    ''' Same subtotal rule, run when the cost is left instead of the quantity.
    ''' </summary>
    Private Sub TxtMoneda19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda19.Validated

        If TxtMoneda3.Text = "" Or TxtMoneda19.Text = "" Then
            Exit Sub
        End If

        Dim cantidad, cotizacion, costo As Decimal

        cantidad = TxtMoneda3.Text
        If Me.cmdGrabar.Enabled Then

        End If
        costo = TxtMoneda19.Text

        TxtMoneda6.TextoSQL(Math.Round(cantidad * costo, Candecimales))
    End Sub

#End Region

#Region "DatagGrid"


    ''' <summary>
    ''' Reloads detAjustes from the stored lines of the code in TextBox1. Each row is put through
    ''' the entry boxes and appended with MakeDataSet, which appends only while EstadoDetalle is 0.
    ''' The subtotal is recomputed as quantity × COSTOPROMEDIO. Finally the grid is restyled and the
    ''' last row is selected, or the grid is emptied when there are no lines.
    ''' </summary>
    Public Sub CargarDetalle()
        detAjustes.Rows.Clear()
        Dim Detalle As DataTable
        Detalle = sentAjustes.DsRecorrerDetalle(Val(TextBox1.Text))
        limpiarDetalle()
        Try
            Dim i As Integer
            For i = 0 To Detalle.Rows.Count - 1
                TextBox9.Tag = Detalle.Rows(i).Item("CODPRODUCTO")
                TextBox9.Text = Detalle.Rows(i).Item("CODIGOBARRA")
                TextBox10.Text = Detalle.Rows(i).Item("DESPRODUCTO")
                TextBox10.Tag = Detalle.Rows(i).Item("CODMONEDA")
                DecimalCotizacionProducto()
                CotizacionMonedaProducto()
                TxtMoneda3.Text = CDec(Detalle.Rows(i).Item("CANTIDAD"))
                TxtMoneda4.Text = CDec(Detalle.Rows(i).Item("COSTO"))
                TxtMoneda18.Text = CDec(Detalle.Rows(i).Item("ULTIMOCOSTO"))
                TxtMoneda19.Text = CDec(Detalle.Rows(i).Item("COSTOPROMEDIO"))
                ' Uses the same rule and rounding as TxtMoneda3_Validated, so loaded lines and
                ' typed lines agree.
                TxtMoneda6.Text = Math.Round(CDec(Detalle.Rows(i).Item("CANTIDAD")) * CDec(Detalle.Rows(i).Item("COSTOPROMEDIO")), Candecimales)

                TxtMoneda3.TextoSQL(TxtMoneda3.Text)
                TxtMoneda4.TextoSQL(TxtMoneda4.Text)
                TxtMoneda18.TextoSQL(TxtMoneda18.Text)
                TxtMoneda19.TextoSQL(TxtMoneda19.Text)
                TxtMoneda6.TextoSQL(TxtMoneda6.Text)

                MakeDataSet()
                limpiarDetalle()
            Next
        Finally
            MakeDataStyle()
            dgDetalle.DataSource = detAjustes
            Dim cur As DataGridCell
            If detAjustes.Rows.Count <> 0 Then
                Dim filaSeleccionada As Integer = detAjustes.Rows.Count - 1
                cur = New DataGridCell(filaSeleccionada, 0)
                dgDetalle.CurrentCell = cur
            Else
                dgDetalle.TableStyles.Clear()
                dgDetalle.DataSource = Nothing
            End If

        End Try
        Me.cmdNuevo.Focus()
    End Sub


    ''' <summary>
    ''' Creates the detail table. Its name "detAjustes" must match the grid style's MappingName.
    ''' Amounts are stored as text straight from the boxes and turned into decimals with CDec
    ''' wherever they are read. Lin is the one-based line number that grid clicks map back to rows.
    ''' </summary>
    Private Sub MakeTable()
        detAjustes = New DataTable("detAjustes")

        Dim Lin As New DataColumn("Lin", GetType(Int64))
        Dim Codigo As New DataColumn("Codigo", GetType(String))
        Dim CodProducto As New DataColumn("CodProducto", GetType(Int64))
        Dim Descripcion As New DataColumn("Descripcion", GetType(String))
        Dim cantidad As New DataColumn("Cantidad", GetType(String))
        Dim Eliminado As New DataColumn("Eliminado", GetType(Int16))
        Dim UltimoCosto As New DataColumn("UltimoCosto", GetType(String))
        Dim Costopromedio As New DataColumn("Costopromedio", GetType(String))
        Dim ColCosto As New DataColumn("Costo", GetType(String))
        Dim Total As New DataColumn("Total", GetType(String))

        detAjustes.Columns.Add(Lin)
        detAjustes.Columns.Add(Codigo)
        detAjustes.Columns.Add(Descripcion)
        detAjustes.Columns.Add(cantidad)
        detAjustes.Columns.Add(Eliminado)
        detAjustes.Columns.Add(CodProducto)
        detAjustes.Columns.Add(Costopromedio)
        detAjustes.Columns.Add(UltimoCosto)
        detAjustes.Columns.Add(ColCosto)
        detAjustes.Columns.Add(Total)

    End Sub


    ''' <summary>
    ''' In edit mode (2) it overwrites row Linea - 1 and returns to add mode. Otherwise it appends a
    ''' row whose Lin is the row count plus one, so with 3 rows the new line gets Lin 4 at index 3.
    ''' Either way the total is recomputed.
    ''' </summary>
    Private Sub MakeDataSet()
        If EstadoDetalle = 2 Then
            detAjustes.Rows(Linea - 1).Item("Codigo") = TextBox9.Text
            detAjustes.Rows(Linea - 1).Item("Descripcion") = TextBox10.Text
            detAjustes.Rows(Linea - 1).Item("Cantidad") = TxtMoneda3.Text
            detAjustes.Rows(Linea - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows(Linea - 1).Item("Costopromedio") = TxtMoneda19.Text
            detAjustes.Rows(Linea - 1).Item("Costo") = TxtMoneda4.Text
            detAjustes.Rows(Linea - 1).Item("Total") = TxtMoneda6.Text
            detAjustes.Rows(Linea - 1).Item("Eliminado") = 0
            detAjustes.Rows(Linea - 1).Item("CodProducto") = TextBox9.Tag
            Me.Linea = 0
            EstadoDetalle = 0
        Else
            Dim campo As DataRow

            Dim campos As Integer
            campos = detAjustes.Rows.Count + 1
            campo = detAjustes.NewRow
            campo.Item("Lin") = campos

            detAjustes.Rows.Add(campo)
            detAjustes.Rows(campos - 1).Item("Codigo") = TextBox9.Text
            detAjustes.Rows(campos - 1).Item("Descripcion") = TextBox10.Text
            detAjustes.Rows(campos - 1).Item("Cantidad") = TxtMoneda3.Text
            detAjustes.Rows(campos - 1).Item("UltimoCosto") = TxtMoneda18.Text
            detAjustes.Rows(campos - 1).Item("Costopromedio") = TxtMoneda19.Text
            detAjustes.Rows(campos - 1).Item("Costo") = TxtMoneda4.Text
            detAjustes.Rows(campos - 1).Item("Total") = TxtMoneda6.Text
            detAjustes.Rows(campos - 1).Item("Eliminado") = 0
            detAjustes.Rows(campos - 1).Item("CodProducto") = TextBox9.Tag
        End If
        MakeTotales()
    End Sub

    ''' <summary>
    ''' Shows line number, product code, description, quantity, average cost and subtotal. The
    ''' converted cost and last cost columns are kept in the table but not shown. The grid is
    ''' read-only; lines are changed only through the entry boxes.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim Estilo As New DataGridTableStyle
        Estilo.MappingName = "detAjustes"
        Estilo.AlternatingBackColor = System.Drawing.Color.LightGray
        Estilo.AllowSorting = False

        Dim Columnas As New DataGridTextBoxColumn
        Columnas.MappingName = "Lin"
        Columnas.HeaderText = "Nº"
        Columnas.Width = 50
        Estilo.GridColumnStyles.Add(Columnas)

        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "Codigo"
        Columnas.HeaderText = "Producto"
        Columnas.Width = 150
        Estilo.GridColumnStyles.Add(Columnas)

        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "Descripcion"
        Columnas.HeaderText = ""
        ' The five fixed columns take 500 pixels, and the description takes the rest of the form
        ' width less a margin: a form 1000 wide gives a 380-pixel column.
        Columnas.Width = Me.Width - 620
        Estilo.GridColumnStyles.Add(Columnas)

        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "Cantidad"
        Columnas.HeaderText = "Cantidad"
        Columnas.Width = 100
        Columnas.Alignment = HorizontalAlignment.Right
        Estilo.GridColumnStyles.Add(Columnas)

        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "Costopromedio"
        Columnas.HeaderText = "Costo"
        Columnas.Width = 100
        Columnas.Alignment = HorizontalAlignment.Right
        Estilo.GridColumnStyles.Add(Columnas)

        Columnas = New DataGridTextBoxColumn
        Columnas.MappingName = "Total"
        Columnas.HeaderText = "Sub Total"
        Columnas.Width = 100
        Columnas.Alignment = HorizontalAlignment.Right
        Estilo.GridColumnStyles.Add(Columnas)
        Estilo.SelectionBackColor = System.Drawing.Color.PaleGreen
        dgDetalle.ReadOnly = True
        dgDetalle.TableStyles.Clear()
        dgDetalle.TableStyles.Add(Estilo)
    End Sub


    ''' <summary>
    ''' Starts a fresh line: empties the entry boxes and puts the cursor on the product code.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        limpiarDetalle()
        TextBox9.Focus()
    End Sub


    ''' <summary>
    ''' Copies line Linea back into the entry boxes and sets EstadoDetalle to 2, so the next add
    ''' overwrites this line instead of appending one.
    ''' </summary>
    Private Sub CargarLinea()
        TextBox9.Text = detAjustes.Rows(Me.Linea - 1).Item("Codigo")
        TextBox9.Tag = detAjustes.Rows(Me.Linea - 1).Item("CodProducto")
        TextBox10.Text = detAjustes.Rows(Me.Linea - 1).Item("Descripcion")
        TxtMoneda3.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1).Item("Cantidad")))
        TxtMoneda4.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1).Item("Costo")))
        TxtMoneda18.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1).Item("UltimoCosto")))
        TxtMoneda19.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1).Item("CostoPromedio")))
        TxtMoneda6.TextoSQL(CDec(detAjustes.Rows(Me.Linea - 1).Item("Total")))

        MakeTotales()
        TextBox9.Focus()
        EstadoDetalle = 2
    End Sub

    ''' <summary>
    ''' Needs a product code and a numeric, non-zero quantity. A quantity failure sets the command
    ''' slot to "nolimpia" so txtFocus_GotFocus keeps the typed values. It runs the same duplicate
    ''' check as TextBox9_Validated, stores the line, rebuilds the grid style, clears the entry and
    ''' selects the last grid row.
    ''' </summary>
    Public Sub agregarDetalle()
        If TextBox9.Text.Length = 0 Then
            Mensaje("Ingrese un Producto", WinPopup1)
            TextBox9.Focus()
        Else
            If Not IsNumeric(TxtMoneda3.Text) Then 'comprueba que sea un numero 
                Mensaje("Ingrese la cantidad", WinPopup1)
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
                Exit Sub
            End If
            If CDec(TxtMoneda3.Text) = 0 Then 'comprueba que la cantidad no sea 0 
                Mensaje("Ingrese la cantidad", WinPopup1)
                txtFocus.Text = "nolimpia"
                TxtMoneda3.Focus()
            Else
                Dim I, totalLineas As Int64
                totalLineas = detAjustes.Rows.Count
                For I = 1 To totalLineas
                    If EstadoDetalle = 2 And I <> Me.Linea Then
                        If detAjustes.Rows(I - 1).Item("codigo") = TextBox9.Text Then
                            Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                            TextBox9.Focus()
                            Exit Sub
                        End If
                    Else
                        If EstadoDetalle = 0 Then
                            If detAjustes.Rows(I - 1).Item("codigo") = TextBox9.Text Then
                                Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                                TextBox9.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                Next
                MakeDataSet()
                MakeDataStyle()
                limpiarDetalle()
                If detAjustes.Rows.Count > 0 Then
                    dgDetalle.DataSource = detAjustes
                    Dim filaSeleccionada As Integer = detAjustes.Rows.Count - 1
                    Dim cur As DataGridCell = New DataGridCell(filaSeleccionada, 0)
                    dgDetalle.CurrentCell = cur
                Else
                    dgDetalle.TableStyles.Clear()
                    dgDetalle.DataSource = Nothing
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only when a line is picked: after confirmation the row is removed and Lin is renumbered
    ''' 1..n, so Lin again equals the row index plus one, as CargarLinea and MakeDataSet expect.
    ''' Declining only unselects the grid row. The grid is rebound and selects the last row, or is
    ''' emptied when no lines remain.
    ''' </summary>
    Private Sub EliminarDetalle()
        Dim indice As Integer
        If Me.Linea Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                Dim dsdetAjustes As New DataSet
                indice = Me.Linea - 1

                Me.Linea = 0
                Try
                    detAjustes.Rows(indice).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try
                Dim fila As Long
                For fila = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(fila).Item("Lin") = fila + 1
                Next
                EstadoDetalle = 0
                MakeTotales()
            Else
                dgDetalle.UnSelect(dgDetalle.CurrentRowIndex)
                TextBox9.Focus()
            End If
            limpiarDetalle()

        End If
        If detAjustes.Rows.Count <> 0 Then
            dgDetalle.DataSource = detAjustes
            Dim filaSeleccionada As Integer = detAjustes.Rows.Count - 1
            Dim cur As DataGridCell = New DataGridCell(filaSeleccionada, 0)
            dgDetalle.CurrentCell = cur
        Else
            dgDetalle.TableStyles.Clear()
            dgDetalle.DataSource = Nothing
        End If
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' While editing, a click on a grid row reads that row's Lin into Linea, selects it and loads
    ''' it into the entry boxes for change or removal. Errors in the hit test or lookup are ignored.
    ''' In browsing mode focus simply returns to New.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Me.cmdGrabar.Enabled Then

            Try
                Dim grid As DataGrid
                grid = CType(sender, DataGrid)

                Dim myHitTest As DataGrid.HitTestInfo
                myHitTest = grid.HitTest(e.X, e.Y)

                Me.Linea = dgDetalle.Item(myHitTest.Row, 0)

                dgDetalle.Select(myHitTest.Row)

                CargarLinea()

            Catch
            Finally

            End Try

        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Scrolling sends focus back to the product code while editing, or to New while browsing.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled Then
            TextBox9.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adds up the Total column of every line, turning each text into a Decimal, and shows the sum
    ''' in TxtMoneda12. That box is the total sent to insert and modify. Lines of "30.86" and
    ''' "12.00" give 42.86; with no lines it is 0.
    ''' </summary>
    Private Sub MakeTotales()
        Dim Total As Decimal
        Dim I As Integer
        Dim subtotal As Decimal
        Dim cantidadlinea As Int64
        cantidadlinea = detAjustes.Rows.Count
        For I = 1 To cantidadlinea
            subtotal = detAjustes.Rows(I - 1).Item("Total")
            Total = Total + subtotal
        Next
        TxtMoneda12.Text = Total
        TxtMoneda12.TextoSQL(TxtMoneda12.Text)

    End Sub

    ''' <summary>
    ''' txtFocus carries a command. "linea" is first replaced by "agregarNuevoDetalle()", then
    ''' agregarDetalle runs. If the line is refused for its quantity, the slot becomes "nolimpia"
    ''' and the handler stops with the values kept. If it is accepted, the slot still reads
    ''' "agregarNuevoDetalle()", so the second check clears the entry for the next line. A
    ''' "nolimpia" left from before just sends focus to the product code.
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
        If txtFocus.Text = "nolimpia" Then
            TextBox9.Focus()
        End If
    End Sub

#End Region

    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.cmdGrabar.Enabled Then
            TextBox9.Focus()
        End If
    End Sub

    ''' <summary>
    ''' F9 anywhere on the form opens the product search, whose extra columns show original code and
    ''' entry date with empty text in place of NULL.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select

    End Sub


    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Borrar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                txtFocus.Focus()
        End Select

    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub Textbox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub txtNumSucursal_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumSucursal.TextChanged

    End Sub

    Private Sub Volcar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Borrar1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Volcar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Volcar1.Visible = False
        Volcar2.Visible = True
    End Sub

    Private Sub Borrar1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Volcar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Volcar1.Visible = True
        Volcar2.Visible = False
    End Sub

    Private Sub Borrar2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Borrar1.Visible = False
        Borrar2.Visible = True
    End Sub

    Private Sub Volcar2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtFocus.Text = "linea"
        txtFocus.Focus()
    End Sub

    Private Sub Borrar2_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EliminarDetalle()
    End Sub

    Private Sub dgDetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgDetalle.Navigate

    End Sub

    Private Sub TxtMoneda19_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda19.TextChanged

    End Sub
End Class
End Namespace

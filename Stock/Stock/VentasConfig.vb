' Edits one sales-configuration record per company: invoice due period, discount percentage,
' credit-limit control, price-modification mode, negative stock, presence indicator and
' transaction type. On load the form styles its controls, clears them, sets captions, and reads
' its window state and gradient colours from an XML file next to the assembly; the Closing handler
' writes those values back to the same file. VerificarDatos fetches the company's records into ds,
' and AsignarDataBinds fetches the detail for the current code into DsMover. It then copies those
' values into the controls and detaches the bindings. Nuevo and Modificar switch the buttons to
' edit mode, and Grabar tells insert from update by the caption of cmdGrabar. The CargarDatos flag
' decides whether the next VerificarDatos call reloads.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace stock
Partial Public Class VentasConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access object behind every fetch, insert, update and delete on this form.
    ''' </summary>
    Dim objVentasConfig As New SentVentasConfig.frmVentasConfig
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' VerificarDatos reloads only while this is True and then resets it to False. Grabar, Cancelar
    ''' and Eliminar set it back to True before they reload.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Company-level rows whose Table.CodConfig column is bound to TextBox1. Grabar moves its
    ''' binding position to the last row after an insert.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Detail rows for the code currently in TextBox1. AsignarDataBinds replaces this on every
    ''' call.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Only ColorChanged assigns these two names. The Closing handler writes them into the colour
    ''' keys of the settings file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    ''' <summary>
    ''' The colours are kept as Color.Name so the closing handler can save them and Configuraciones
    ''' can read them back with AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient between the two picker colours. Any
    ''' exception from creating or using the brush is swallowed, and the brush is disposed in
    ''' Finally.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim gradientBrush As Brush
        Try
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not gradientBrush Is Nothing Then
                gradientBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized from ClientRectangle, so the form repaints on every resize to stretch
    ''' it to the new area.
    ''' </summary>
    Private Sub VentasConfig_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly folder. Entries under configuration/Usuario with key
    ''' "VentasConfig" set the window state ("1" maximized, anything else normal), and the two
    ''' colour keys set the pickers. xdoc.Load throws if the file is missing, and nothing here
    ''' catches it.
    ''' </summary>
    Public Sub Configuraciones()
        '---------------------------
        'Archivo de configuraciones
        '---------------------------
        Dim Asm As System.Reflection.Assembly
        ' The settings file is looked up in the directory of the executing assembly, not the
        ' working directory.
        Asm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = Asm.Location
        Dim Path As String = ubicacion
        Path = System.IO.Path.GetDirectoryName(ubicacion)
        Dim xFile As New System.IO.FileInfo(Path & "\ElriVo.xml")
        Dim xdoc As New XmlDocument

        xdoc.Load(xFile.FullName)

        Dim xnode As XmlNode
        ' Only the children of configuration/Usuario are visited, and only nodes named "add" are
        ' examined. Each of those must carry both key and value attributes.
        For Each xnode In xdoc("configuration")("Usuario")
            If xnode.Name = "add" Then
                If xnode.Attributes.GetNamedItem("key").Value = "VentasConfig" Then
                    If xnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                ' configuraciones de los colores
                If xnode.Attributes.GetNamedItem("key").Value = "VentasConfigColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xnode.Attributes.GetNamedItem("key").Value = "VentasConfigColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xnode.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Reloads the file from disk and rewrites the value attribute of each matching key, then saves
    ''' the whole document over the same path. Keys not already present in the file are not created.
    ''' </summary>
    Private Sub VentasConfig_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Asm As System.Reflection.Assembly
        Asm = System.Reflection.Assembly.GetExecutingAssembly()
        Dim ubicacion As String = Asm.Location
        Dim Path As String = ubicacion
        Path = System.IO.Path.GetDirectoryName(ubicacion)
        Dim xFile As New System.IO.FileInfo(Path & "\ElriVo.xml")
        Dim xdoc As New XmlDocument

        xdoc.Load(xFile.FullName)

        Dim xnode As XmlNode
        For Each xnode In xdoc("configuration")("Usuario")
            If xnode.Name = "add" Then
                If xnode.Attributes.GetNamedItem("key").Value = "VentasConfig" Then
                    ' Only Maximized stores "1"; Normal and Minimized both store "0".
                    ' Configuraciones therefore restores a minimized form as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' configuraciones de los colores
                If xnode.Attributes.GetNamedItem("key").Value = "VentasConfigColor1" Then
                    xnode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xnode.Attributes.GetNamedItem("key").Value = "VentasConfigColor2" Then
                    xnode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving happens inside Closing, so this runs both on Escape (through Salir) and on any
        ' other close.
        xdoc.Save(xFile.FullName)
    End Sub

    ''' <summary>
    ''' Visits only the direct children of elControl; controls nested inside a GroupBox or panel are
    ''' not restyled or hooked here. Styling is chosen by the exact runtime type name, so a derived
    ''' control with another name gets no change.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim sentFunciones As New Funcion.Funcion

        ' cargar las variables para las fuentes
        Dim tamano1 As Single = CDbl(Principal.TAMANO1) + 0.25
        Dim tamano2 As Single = CDbl(Principal.TAMANO2) + 0.25
        Dim tamano3 As Single = CDbl(Principal.TAMANO3) + 0.25
        Dim tamano4 As Single = CDbl(Principal.TAMANO4) + 0.25

        Dim c As System.Windows.Forms.Control
        For Each c In elControl.Controls

            ' asigna el evento salir para cerrar el formulario con la techa ESC
            AddHandler c.KeyPress, AddressOf Me.Salir

            'recorrer el object control para determinar el color y fuente de letras
            If c.GetType.Name = "TextBox" Or _
                c.GetType.Name = "FlatRadioButton" Or _
                c.GetType.Name = "TxtConta" Or _
                c.GetType.Name = "ComboBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' Text inputs, FlatRadioButton and ComboBox share size 1 and colour 1. Labels and
                ' GroupBoxes take size 2 and colour 2, FlatCheckBox takes size 1 with colour 4,
                ' and Buttons take size 3 and colour 3.
                c.ForeColor = Color.FromArgb(sentFunciones.ColorRed(Principal.CONCOLOR1), sentFunciones.ColorGreen(Principal.CONCOLOR1), sentFunciones.ColorBlue(Principal.CONCOLOR1))
            End If
            If c.GetType.Name = "Label" Or _
                c.GetType.Name = "GroupBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentFunciones.ColorRed(Principal.CONCOLOR2), sentFunciones.ColorGreen(Principal.CONCOLOR2), sentFunciones.ColorBlue(Principal.CONCOLOR2))
            End If
            If c.GetType.Name = "FlatCheckBox" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentFunciones.ColorRed(Principal.CONCOLOR4), sentFunciones.ColorGreen(Principal.CONCOLOR4), sentFunciones.ColorBlue(Principal.CONCOLOR4))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(sentFunciones.ColorRed(Principal.CONCOLOR3), sentFunciones.ColorGreen(Principal.CONCOLOR3), sentFunciones.ColorBlue(Principal.CONCOLOR3))
            End If

        Next
    End Sub

    ''' <summary>
    ''' Hooked to the KeyPress of every direct child by AsignarEventos. The Escape character code is
    ''' 27, the same number as Keys.Escape, so the comparison matches.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Escape Then Me.Close()
    End Sub

    ' cargar indicador de presencia
    Private Sub CargarIndicadorPresencia()
        ' Old bindings are cleared before the data source is swapped, because AsignarDataBinds
        ' later binds this combo's Tag. The source must expose Nombre for display and Codigo for
        ' SelectedValue.
        cbxPresencia.DataBindings.Clear()
        cbxPresencia.DataSource = sentFuncion.IndicadorPresencia()
        cbxPresencia.DisplayMember = "Nombre"
        cbxPresencia.ValueMember = "Codigo"
    End Sub
    ' cargar tipo de transacción
    Private Sub CargarTipoTransaccion()
        cbxTipoTransacción.DataBindings.Clear()
        cbxTipoTransacción.DataSource = sentFuncion.TipoTransaccion()
        cbxTipoTransacción.DisplayMember = "Nombre"
        cbxTipoTransacción.ValueMember = "Codigo"
    End Sub

    ''' <summary>
    ''' Limpiar must run before VerificarDatos, because AsignarDataBinds sets
    ''' ComboBox1.SelectedIndex and the lookups' SelectedValue, and those need the items and data
    ''' sources Limpiar loads.
    ''' </summary>
    Private Sub VentasConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Browse mode. AsignarDataBinds may disable cmdNuevo again after this runs, depending on its
    ''' record check.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdReporte.Enabled = True
    End Sub
    ''' <summary>
    ''' Edit mode: only Grabar and Cancelar stay usable until one of them restores browse mode.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdReporte.Enabled = False
    End Sub
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' "0" is treated as "nothing to show", so no popup appears for it.
        If mensaje_desplegar = "0" Then Exit Sub
        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True
    End Sub
    Public Sub VerificarDatos()
        If CargarDatos Then
            ds.Clear()
            ' Loads the rows for the current company code; the first row's CodConfig then feeds
            ' the detail fetch in AsignarDataBinds.
            ds = objVentasConfig.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    Public Sub Limpiar()
        ComboBox1.Text = ""
        ' TextBox1, 3, 4 and 5 stay hidden; they only carry bound values that the visible
        ' checkboxes, radio buttons and combo mirror.
        TextBox1.Visible = False
        TextBox2.Text = ""
        TextBox4.Visible = False
        TxtMoneda1.Text = ""
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        TextBox3.Visible = False
        TextBox5.Visible = False
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        ' Items are cleared before CargarComboBox1 so repeated calls do not duplicate the two
        ' entries.
        ComboBox1.Items.Clear()
        CargarComboBox1()
        ComboBox1.Enabled = False

        CargarTipoTransaccion()
        CargarIndicadorPresencia()
    End Sub
    Public Sub texto()
        Label1.Text = "Vencimiento Factura"
        Label2.Text = "Porciento Descuento"
        Label5.Text = "Control Limite"
        Label5.Text = "Control Limite"
        CheckBox1.Text = "Modificar Precio"
        CheckBox2.Text = "Stock Negativo"

        ' The "&" sets the Alt access key. The "&Grabar" caption is also the insert marker that
        ' Grabar and Cancelar test, so changing it changes their behaviour.
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
    End Sub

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
    ''' <summary>
    ''' The cmdGrabar caption stays "&amp;Grabar" here, so the next Grabar inserts a new record.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox2.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    Public Sub Modificar()
        Try
            TextBox1.ReadOnly = True
            DeshabilitarBotones()
            ' This caption is what makes Grabar call Modificar with the code in TextBox1 instead
            ' of Insertar.
            cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()
        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Builds the price-modification code from CheckBox1 and ComboBox1. Because the combo is
    ''' sorted, index 0 is "Aumentar o disminuir precio" (code 1) and index 1 is "Solo aumentar
    ''' precio" (code 2). If CheckBox1 is checked with no entry selected (index -1), the save aborts
    ''' with a message.
    ''' </summary>
    Public Sub Grabar()
        Dim Modificaprecio As Integer
        If CheckBox1.Checked = True And ComboBox1.SelectedIndex = 0 Then
            Modificaprecio = 1
        ElseIf CheckBox1.Checked = True And ComboBox1.SelectedIndex = 1 Then
            Modificaprecio = 2
        ElseIf CheckBox1.Checked = False Then
            Modificaprecio = 0
        Else
            Mensaje("Seleccione un modificador de precio")
            ComboBox1.Focus()
            Exit Sub
        End If

        Dim Stocknegativo As Integer
        ' Negative stock is saved as 1 when CheckBox2 is checked, otherwise 0.
        If CheckBox2.Checked = True Then
            Stocknegativo = 1
        Else
            Stocknegativo = 0
        End If

        If TextBox2.Text.Trim = "" Then
            Mensaje("Ingrese un Vencimiento")
            TextBox2.Focus()
            Exit Sub
        End If

        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Ingrese un Porcentaje de Descuento")
            TxtMoneda1.Focus()
            Exit Sub
        End If
        ' Copies the Si/No choice into TextBox4 as 1 or 0; that text is what gets saved as the
        ' limit-control value.
        If Si.Checked = True Then
            TextBox4.Text = 1
        Else
            TextBox4.Text = 0
        End If

        ' Insert or update is decided only by the current caption of cmdGrabar.
        If cmdGrabar.Text = "&Grabar" Then
            If objVentasConfig.Insertar(TextBox2.Text, TxtMoneda1.TxtMonedaBase, TextBox4.Text, Modificaprecio, Stocknegativo, Principal.UsuCodigo, Principal.EmpCodigo, cbxPresencia.SelectedValue, cbxTipoTransacción.SelectedValue) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("Registro no se ha guardado")
            End If
        Else
            If objVentasConfig.Modificar(TextBox1.Text, TextBox2.Text, TxtMoneda1.TxtMonedaBase, TextBox4.Text, Modificaprecio, Stocknegativo, Principal.UsuCodigo, Principal.EmpCodigo, cbxPresencia.SelectedValue, cbxTipoTransacción.SelectedValue) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
            End If
        End If
        TextBox2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        ' Forces the next VerificarDatos call to refetch from the data layer.
        CargarDatos = True
        ' After an update only the caption is restored, and the controls keep the edited values.
        ' After an insert the form clears, reloads, moves ds to its last row and rebinds so the
        ' detail for that row's code is shown.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode without saving, using the same caption test as Grabar to decide whether to
    ''' reload.
    ''' </summary>
    Public Sub Cancelar()
        TextBox2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
        End If
    End Sub
    Public Sub Eliminar()
        ' Val of an empty or non-numeric code gives 0, so nothing is deleted when no record is
        ' loaded.
        If Val(TextBox1.Text) = 0 Then Exit Sub
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Esta seguro de eliminar el Vencimiento Factura&" & TextBox2.Text & "?"
        frm.ShowDialog()
        ' The record is deleted only on Yes; the dialog is disposed on every path once it has been
        ' shown.
        If frm.DialogResult = DialogResult.Yes Then
            If objVentasConfig.Eliminar(TextBox1.Text) = True Then
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Mensaje("Registro Eliminado")
                HabilitarBotones()
            Else
                Mensaje("Registro no fue Eliminado")
            End If
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Called both before new bindings are added and after their values are copied, so no control
    ''' stays bound between calls.
    ''' </summary>
    Private Sub LimpiarDataBinds()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TxtMoneda1.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        cbxPresencia.DataBindings.Clear()
        cbxTipoTransacción.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Binds TextBox1 to ds and reads its code at once, then fetches the detail for that code into
    ''' DsMover and binds the detail columns. The values are copied into the checkboxes and combos,
    ''' and every binding is dropped. From then on the controls hold plain copies, and edits never
    ''' write back into ds or DsMover.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        LimpiarDataBinds()
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.CodConfig"))
        ' The previous detail set is disposed and emptied before the new fetch replaces it.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = objVentasConfig.DsRecorrerDescripcion(Val(TextBox1.Text), Principal.EmpCodigo)
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.VencimientoFactura"))
        TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.PorcientoDescuento"))
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.Controllimite"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.Modificaprecio"))
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.Stocknegativo"))

        'cargar indicador presencia
        cbxPresencia.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "TABLE.CODINDICADORPRESENCIA"))
        ' The bound code arrives in Tag as text; Val turns it into a number (for example "3"
        ' becomes 3) so it can match the Codigo value member.
        cbxPresencia.SelectedValue = Val(cbxPresencia.Tag)
        'cargar tipo transaccion
        cbxTipoTransacción.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "TABLE.CODTIPOTRANSACCION"))
        cbxTipoTransacción.SelectedValue = Val(cbxTipoTransacción.Tag)

        Dim RegExiste As Long
        RegExiste = sentFuncion.Validar_Tabla_Sin_Empresa("Codempresa", "VentasConfig", "Codconfig", TextBox1.Text)
        ' Any non-zero result of this check leaves cmdNuevo disabled, even though HabilitarBotones
        ' enabled it.
        If RegExiste <> 0 Then cmdNuevo.Enabled = False

        ' Reverses Grabar's mapping: 1 selects index 0, 2 selects index 1, and 0 clears both
        ' controls; any other value leaves them as they were. TextBox3_TextChanged has already
        ' unchecked CheckBox1 for 2, so the check is set again here.
        If Val(TextBox3.Text.Trim) = 1 Then
            ComboBox1.SelectedIndex = 0
            CheckBox1.Checked = True
        ElseIf Val(TextBox3.Text.Trim) = 2 Then
            ComboBox1.SelectedIndex = 1
            CheckBox1.Checked = True
        ElseIf Val(TextBox3.Text.Trim) = 0 Then
            ComboBox1.SelectedIndex = -1
            CheckBox1.Checked = False
        End If
        ' Bindings are dropped only after TextBox3 has been read; the values stay in the controls
        ' as plain text.
        LimpiarDataBinds()
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        If Val(TextBox5.Text.Trim) = 1 Then
            CheckBox2.Checked = True
        Else
            CheckBox2.Checked = False
        End If

    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Characters not found in StringCadena are cancelled through e.Handled. Enter moves on to
        ' the discount field, but only if StringCadena lets it through.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Same filter as TextBox2; an allowed Enter moves focus on to the Si radio button.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Si.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles CheckBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' An allowed Enter moves focus from the price checkbox to the negative-stock checkbox.
            If KeyAscii = Keys.Enter Then
                CheckBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub CheckBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles CheckBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                ' In edit mode an allowed Enter goes to Grabar; otherwise it goes back to Nuevo.
                If cmdGrabar.Enabled = True Then
                    cmdGrabar.Focus()
                Else
                    cmdNuevo.Focus()
                End If
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        ' With only two fields in this cycle, Up and Down both jump to the other one.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub Si_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Si.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' A local allowed set: letters, accented vowels, digits, a few symbols, backspace,
        ' carriage return and space. Carriage return is 13, which equals Keys.Enter.
        Dim cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " "
        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                CheckBox1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub no_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles No.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Same allowed set as Si; here an allowed Enter skips ahead to CheckBox2.
        Dim cadena = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & vbBack & vbCr & " "
        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                CheckBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Keeps TextBox4 in step with the radio buttons. The assignment raises TextBox4_TextChanged,
    ''' which re-checks the same button, so the exchange settles after one round.
    ''' </summary>
    Private Sub Si_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Si.CheckedChanged
        If Si.Checked = True Then
            TextBox4.Text = 1
        Else
            TextBox4.Text = 0
        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        ' Values other than 0 and 1 leave the radio buttons unchanged.
        If Val(TextBox4.Text) = 0 Then
            No.Checked = True
        End If
        If Val(TextBox4.Text) = 1 Then
            Si.Checked = True
        End If
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeVentasConfig()
    End Sub

    Private Sub CargarComboBox1()
        ComboBox1.Items.Add("Solo aumentar precio")
        ComboBox1.Items.Add("Aumentar o disminuir precio")
        ' Turning Sorted on after adding reorders the two entries alphabetically, and that order
        ' fixes the index-to-code mapping used in Grabar and AsignarDataBinds.
        ComboBox1.Sorted = True
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' ComboBox1 can be edited only while price modification is enabled; Limpiar unchecks
        ' CheckBox1 and disables it.
        If CheckBox1.Checked = True Then
            ComboBox1.Enabled = True
        Else
            ComboBox1.Enabled = False
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        Try
            ' Only 1 checks the box, so code 2 arrives unchecked until AsignarDataBinds checks it
            ' again. Any exception here is ignored.
            If Val(TextBox3.Text) = 1 Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If
        Catch
        Finally
        End Try
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        Try
            ' Mirrors the stored negative-stock flag: 1 checks CheckBox2, and any other value
            ' unchecks it.
            If Val(TextBox5.Text) = 1 Then
                CheckBox2.Checked = True
            Else
                CheckBox2.Checked = False
            End If
        Catch
        Finally
        End Try
    End Sub

End Class
End Namespace

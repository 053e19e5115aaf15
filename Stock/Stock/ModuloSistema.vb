' Keeps the list of system modules for the current company in a one-record form where the user
' browses, creates, edits, deletes and searches entries through the SentModuloSistema data object.
' Browsing uses two datasets: ds holds every module code and carries a BindingContext position,
' and DsMover is queried for the current code to fill the description, system and medium controls,
' which are then unbound. The cmdGrabar caption tells Grabar whether to insert or modify, and
' CargarDatos marks ds as stale so VerificarDatos re-queries it. Window state and gradient colors
' are read from ElriVo.xml on load and written back on closing.
Imports SentModuloSistema.ModuloSistema
Imports Funcion.Funcion
Imports BD.Datos
Imports System.ComponentModel
Imports System.IO
Imports System.Xml
Imports System.Reflection


Namespace Stock
Partial Public Class ModuloSistema
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data access object for modules; every query, insert, update and delete on this form goes
    ''' through it.
    ''' </summary>
    Dim oModuloSistema As New SentModuloSistema.ModuloSistema
    Dim sentFuncion As New Funcion.Funcion


    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' True means ds is stale and the next VerificarDatos call re-queries it; saving, cancelling
    ''' and deleting set it back to True.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of module codes for the company; its "Table" position in the BindingContext is the
    ''' current record for browsing.
    ''' </summary>
    Dim ds As DataSet = New DataSet
    ''' <summary>
    ''' Detail rows for the single code being shown; replaced on every move or search.
    ''' </summary>
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Color names of the two gradient ends, set only when the user changes a color and written to
    ''' ElriVo.xml on closing.
    ''' </summary>
    Dim Color1, Color2 As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The background gradient is drawn from these colors, so the form is repainted as soon as
    ''' either changes.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Drawing.Brush = Nothing
        Try
            Try
                ' LinearGradientBrush throws for a rectangle with zero width or height, as when
                ' the form is minimized; the empty Catch then skips painting that frame.
                br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(br, Me.ClientRectangle)
            Catch

            End Try
        Finally
            ' The brush is disposed in Finally so it is released even when painting fails.
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient spans the whole client area, so a resize must repaint everything, not only the
    ''' newly exposed strip.
    ''' </summary>
    Private Sub Modulos_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Reads ElriVo.xml from the directory of the executing assembly. Load throws if the file is
    ''' missing or malformed, and the lookup expects configuration/Usuario to exist. Key Modulos "1"
    ''' means maximized; AccesoColor1 and AccesoColor2 hold color names.
    ''' </summary>
    Public Sub Configuraciones()
        Dim d As Assembly = Assembly.GetExecutingAssembly()
        Dim Directorio As String = d.Location
        Dim ubi As String = Directorio
        ubi = Path.GetDirectoryName(Directorio)
        Dim file As New FileInfo(ubi + "\ElriVo.xml")
        Dim xmldoc As New XmlDocument
        xmldoc.Load(file.FullName)

        ' Each "add" node is checked against every key, so if a key appears twice the later node
        ' decides.
        For Each n As XmlNode In xmldoc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = "Modulos" Then
                    If n.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If n.Attributes.GetNamedItem("key").Value = "AccesoColor1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If n.Attributes.GetNamedItem("key").Value = "AccesoColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the file again and overwrites the values of the keys that already exist; keys that are
    ''' missing are not added.
    ''' </summary>
    Private Sub Modulos_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim d As Assembly = Assembly.GetExecutingAssembly()
        Dim Directorio As String = d.Location
        Dim ubi As String = Directorio
        ubi = Path.GetDirectoryName(Directorio)
        Dim file As New FileInfo(ubi + "\ElriVo.xml")
        Dim xmldoc As New XmlDocument
        xmldoc.Load(file.FullName)
        For Each n As XmlNode In xmldoc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = "Modulos" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        n.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        n.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If n.Attributes.GetNamedItem("key").Value = "AccesoColor1" Then
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n.Attributes.GetNamedItem("key").Value = "AccesoColor2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving replaces the file beside the executable, so that directory must be writable or
        ' closing throws.
        xmldoc.Save(file.FullName)
    End Sub

    ''' <summary>
    ''' Only the direct children of elControl are styled, because there is no recursion into
    ''' containers. Types are matched by exact class name, so a subclass with another name keeps its
    ''' designer font.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim oFuncion As New Funcion.Funcion
        ' Each size is the stored setting plus 0.25; for example a setting of 8 gives 8.25 points.
        Dim TamFuenteTextBox As Single = CDbl(Principal.TAMANO1) + 0.25
        Dim TamFuenteLabel As Single = CDbl(Principal.TAMANO2) + 0.25
        Dim TamFuenteBoton As Single = CDbl(Principal.TAMANO3) + 0.25
        Dim TamFuenteCheckBox As Single = CDbl(Principal.TAMANO4) + 0.25

        For Each x As Control In elControl.Controls
            If x.GetType.Name = "TextBox" Or x.GetType.Name = "RadioButton" Or x.GetType.Name = "TxtConta" Or x.GetType.Name = "ComboBox" Then
                x.Font = New Font("Microsoft Sans Serif", TamFuenteTextBox, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each color component goes through CType to Byte, which throws if the stored
                ' component is outside 0 to 255.
                x.ForeColor = Color.FromArgb((CType(oFuncion.ColorRed(Principal.CONCOLOR1), Byte)), _
                          CType(oFuncion.ColorGreen(Principal.CONCOLOR1), Byte), _
                          CType(oFuncion.ColorBlue(Principal.CONCOLOR1), Byte))

            End If
            If x.GetType.Name = "Label" Or x.GetType.Name = "GroupBox" Then
                x.Font = New Font("Microsoft Sans Serif", TamFuenteLabel, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = Color.FromArgb((CType(oFuncion.ColorRed(Principal.CONCOLOR2), Byte)), _
                            CType(oFuncion.ColorGreen(Principal.CONCOLOR2), Byte), _
                            CType(oFuncion.ColorBlue(Principal.CONCOLOR2), Byte))

            End If
            ' Check boxes use the text box font size but their own color setting, CONCOLOR4.
            If x.GetType.Name = "CheckBox" Then
                x.Font = New Font("Microsoft Sans Serif", TamFuenteTextBox, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = Color.FromArgb((CType(oFuncion.ColorRed(Principal.CONCOLOR4), Byte)), _
                          CType(oFuncion.ColorGreen(Principal.CONCOLOR4), Byte), _
                          CType(oFuncion.ColorBlue(Principal.CONCOLOR4), Byte))

            End If
            If x.GetType.Name = "Button" Then
                x.Font = New Font("Microsoft Sans Serif", TamFuenteBoton, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                x.ForeColor = Color.FromArgb((CType(oFuncion.ColorRed(Principal.CONCOLOR3), Byte)), _
                               CType(oFuncion.ColorGreen(Principal.CONCOLOR3), Byte), _
                               CType(oFuncion.ColorBlue(Principal.CONCOLOR3), Byte))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete, search and report are on, and save and cancel
    ''' are off. DeshabilitarBotones is its exact inverse for edit mode.
    ''' </summary>
    Public Sub HabilitarBotones()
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
        cmdReporte.Enabled = True
    End Sub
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
        cmdReporte.Enabled = False
    End Sub


    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The text "0" is never shown, so callers can pass it to stay silent.
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Re-queries the code list only when it is stale. A new ds object gets a new binding manager,
    ''' so after a reload the position starts again at the first row.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = oModuloSistema.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Resets the inputs to their defaults: empty code and description, the first medium option,
    ''' and the system list refilled with its first entry selected.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox1.Tag = 0
        RadioButton1.Checked = True
        RadioButton2.Checked = False
        cargarcombobox()
    End Sub
    Public Sub texto()
        Label1.Text = "Descripción"
        Label2.Text = "Sistema"
        Label4.Text = "Código"
        RadioButton1.Text = "ELRIVO"
        RadioButton2.Text = "NORVODOR MOVIL"
        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"
        cmdBuscar.Text = "&Buscar"
        cmdPrimero.Text = "&Primero"
        cmdAnterior.Text = "&Anterior"
        cmdSiguiente.Text = "&Siguiente"
        cmdUltimo.Text = "&Ultimo"
        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdBuscar, "Busca registros")
    End Sub
    ''' <summary>
    ''' Order matters here: Limpiar sets defaults that VerificarDatos then overwrites with the first
    ''' stored record, if there is one. Configuraciones runs after AsignarEventos, so the window
    ''' state and gradient come from the file.
    ''' </summary>
    Private Sub Modulos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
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

    Private Sub cmdBuscarCodigo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    Private Sub cargarcombobox()
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("STOCK")
        ComboBox1.Items.Add("CAJA")
        ComboBox1.Items.Add("CLIENTES")
        ComboBox1.Items.Add("BANCOS")
        ComboBox1.Items.Add("CONTABILIDAD")
        ComboBox1.Items.Add("INTEGRACION")
        ComboBox1.Items.Add("RRHH")
        ComboBox1.Items.Add("COBRANZA")
        ComboBox1.Items.Add("PEDIDO")
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Enters edit mode with empty fields. The cmdGrabar caption stays "&amp;Grabar", which tells
    ''' Grabar to insert.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox2.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        End Try
        cargarcombobox()
    End Sub

    ''' <summary>
    ''' The changed caption is the only thing that marks a modification: Grabar and Cancelar compare
    ''' cmdGrabar.Text with "&amp;Grabar Mod.", so both captions must stay in step with those
    ''' checks.
    ''' </summary>
    Public Sub Modificar()
        Try
            Try
                DeshabilitarBotones()
                cmdGrabar.Text = "&Grabar Mod."
                TextBox2.Focus()
            Catch
                Mensaje("Ha ocurrido un error grave!!")
            End Try
        Finally

        End Try
    End Sub

    Public Sub Grabar()
        ' Checks run in order and stop at the first failure, each moving focus to the control that
        ' needs input.
        If TextBox2.Text.Trim = "" Then
            Mensaje("Debe cargar un Código")
            TextBox2.Focus()
            Exit Sub
        Else
            If ComboBox1.SelectedIndex = -1 Then
                Mensaje("Debe seleccionar un valor en el campo sistema")
                ComboBox1.Focus()
                Exit Sub
            Else
                If RadioButton1.Checked = False And RadioButton2.Checked = False Then
                    Mensaje("Debe seleccionar una opción")
                    RadioButton1.Focus()
                    Exit Sub
                End If
            End If
        End If
        Dim respuesta As Boolean = False

        Dim m0 As String = ComboBox1.SelectedItem.ToString
        Dim m1 As Integer
        ' The medium is stored as 1 for the first option and 2 for the second; AsignarDataBinds
        ' maps these numbers back to the options.
        If RadioButton1.Checked = True Then m1 = 1 Else m1 = 2
        If cmdGrabar.Text = "&Grabar" Then 'inserta

            ' An insert sends only the description, medium and system name, while a modification
            ' also sends the code held in TextBox1.
            respuesta = oModuloSistema.Insertar(TextBox2.Text, m1, m0)
            If respuesta = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Limpiar()
            End If
        End If

        If cmdGrabar.Text = "&Grabar Mod." Then ' modifica

            respuesta = oModuloSistema.Modificar(TextBox1.Text, TextBox2.Text, m1, m0)
            If respuesta = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
            End If
        End If
        ' After either path the form returns to browse mode, and ds is marked stale so the new
        ' data is loaded before the next move.
        TextBox2.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' In a one-line If, every statement after Else belongs to the Else. After a modification
        ' only the caption is restored and the fields stay as typed. After an insert the list is
        ' reloaded and shown from its last row.
        If cmdGrabar.Text = "&Grabar Mod." Then cmdGrabar.Text = "&Grabar" Else Limpiar() : VerificarDatos() : Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1 : AsignarDataBinds(ds)
    End Sub
    ''' <summary>
    ''' Leaves edit mode like the end of Grabar without saving. A cancelled modification keeps the
    ''' edited text on screen until the next move, while a cancelled insert clears the fields and
    ''' reloads the first record.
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
        ' Val gives 0 for empty or non-numeric text, and Nothing compares as 0, so nothing happens
        ' unless a nonzero code is shown.
        If Val(TextBox1.Text) <> Nothing Then


            Dim uu As New frmMensaje


            uu.lblMensaje.Text = "Esta seguro de eliminar el Sistema ?"
            uu.ShowDialog()
            ' Only an explicit Yes from the confirmation dialog deletes; any other result does
            ' nothing.
            If Not uu.DialogResult = DialogResult.Yes Then

            Else
                Dim respuesta As Boolean = oModuloSistema.Eliminar(TextBox1.Text)
                If respuesta = True Then
                    ' After a successful delete the list is reloaded, so the form shows the first
                    ' remaining record.
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
        End If
    End Sub

    Public Sub Primero()
        VerificarDatos()
        ' The binding manager keeps Position within 0 to Count-1, so Anterior on the first row and
        ' Siguiente on the last row leave the record unchanged.
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    Public Sub BuscarCodigo_Sistemas() ' esto es para el primer textbox
    End Sub
    Public Sub Buscar()
        Buscar_Tabla("MODULOS", "DESMODULO", "CODMODULO", "CODMODULO", "Buscar Modulo", "", "", "", "", "", "", "", "", "", "", "", "")
        ' A key of 0 is taken to mean nothing was chosen. A found record is shown without moving
        ' the ds position, so the next move continues from the row shown before the search.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas ' esto es para el primer textbox
            AsignarDataBindsBuscarCodigo(MdBuscador.Campo_clave_tablas)
        End If
    End Sub
    ''' <summary>
    ''' TextBox1 is bound to the current ds row only long enough to read its code, which then
    ''' selects the DsMover detail. All bindings are cleared at the end, so the controls keep the
    ''' copied values and edits do not write back into the datasets.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

        TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODMODULO"))

        ' The previous detail set is disposed and emptied before it is replaced by the new query
        ' result.
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = oModuloSistema.DsRecorrerDescripcion(CLng(Val(TextBox1.Text)), Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMODULO"))

        ' If the code has no detail row, the system list and medium options keep whatever they
        ' showed before.
        If DsMover.Tables.Count > 0 AndAlso DsMover.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = DsMover.Tables(0).Rows(0)

            Dim desSistema As String = row("DESSISTEMAS").ToString()

            ' Si el combo está cargado con ese valor, lo seleccionamos
            If ComboBox1.Items.Contains(desSistema) Then
                ComboBox1.SelectedItem = desSistema
            Else
                ' Si no existe, se selecciona el primer valor
                ComboBox1.SelectedIndex = 0
            End If

            ' The value is trimmed and upper-cased before matching; for example " 2 " selects the
            ' second option. Any other value clears both options, and Grabar then refuses to save
            ' until one is chosen.
            Dim medio As String = row("MEDIO").ToString().Trim().ToUpper()

            Select Case medio
                Case "1"
                    RadioButton1.Checked = True
                    RadioButton2.Checked = False
                Case "2"
                    RadioButton1.Checked = False
                    RadioButton2.Checked = True
                Case Else
                    RadioButton1.Checked = False
                    RadioButton2.Checked = False
            End Select
        End If

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        RadioButton2.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        ComboBox1.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Works like AsignarDataBinds but takes the code directly from a search result instead of the
    ''' current ds row, so TextBox1 is never bound here.
    ''' </summary>
    Private Sub AsignarDataBindsBuscarCodigo(ByVal parametro_busqueda As Long)

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = oModuloSistema.DsRecorrerDescripcion(parametro_busqueda, Principal.EmpCodigo)

        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESMODULO"))

        If DsMover.Tables.Count > 0 AndAlso DsMover.Tables(0).Rows.Count > 0 Then
            Dim row As DataRow = DsMover.Tables(0).Rows(0)

            Dim desSistema As String = row("DESSISTEMAS").ToString()

            ' Si el combo está cargado con ese valor, lo seleccionamos
            If ComboBox1.Items.Contains(desSistema) Then
                ComboBox1.SelectedItem = desSistema
            Else
                ' Si no existe, se selecciona el primer valor
                ComboBox1.SelectedIndex = 0
            End If

            Dim medio As String = row("MEDIO").ToString().Trim().ToUpper()

            Select Case medio
                Case "1"
                    RadioButton1.Checked = True
                    RadioButton2.Checked = False
                Case "2"
                    RadioButton1.Checked = False
                    RadioButton2.Checked = True
                Case Else
                    RadioButton1.Checked = False
                    RadioButton2.Checked = False
            End Select
        End If

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        RadioButton2.DataBindings.Clear()
        RadioButton1.DataBindings.Clear()
        ComboBox1.DataBindings.Clear()
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        Dim Cadena As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/" & "&" & "#" & "@" & "0123456789" & vbBack & vbCr & " "

        ' Any character not in the list is dropped by setting Handled, for example "-" or ".".
        ' Backspace and Enter are in the list so editing and confirming still work. Pasted text
        ' does not pass through KeyPress and is not filtered.
        If InStr(CStr(Cadena), Chr(Tecla)) = 0 Then Tecla = 0

        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)

        Dim Cadena As Object = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ" & "/" & "&" & "#" & "@" & "0123456789" & vbBack & vbCr & " " & "*"

        If InStr(CStr(Cadena), Chr(Tecla)) = 0 Then Tecla = 0

        If Tecla = 13 Then
            If cmdGrabar.Enabled = True Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If

        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down

        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The report button has its own handler, but like the others it only forwards to a public
    ''' method, which other code can also call.
    ''' </summary>
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeModulos()
    End Sub

    Public Sub InformeModulos()

        Dim apppath_aux As String
        Dim sent As New SentInformes.Informes
        Dim VerInforme As New VerInformes
        Dim dir As New Funcion.Sistema

        apppath_aux = dir.AppPath(False)
        Try

            Dim existe As String = apppath_aux.Substring(apppath_aux.Length - 3, 3)
            If existe = "bin" Then
                apppath_aux = apppath_aux.Substring(0, apppath_aux.Length - 4)
            End If
        Finally

        End Try

    End Sub
End Class
End Namespace

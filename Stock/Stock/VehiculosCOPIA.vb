' Maintains vehicle records for the current company in a Windows Forms screen: browsing,
' searching, creating, editing and deleting, plus lookups for driver, transport modality and
' vehicle type. VerificarDatos loads the list of vehicle codes into ds when CargarDatos asks for
' it. Navigation moves the BindingContext position on that list. AsignarDataBinds then reads the
' current code and copies the matching detail row from DsMover into the controls. The caption of
' cmdGrabar doubles as the mode flag, "&Grabar" for insert and "&Grabar Mod." for update, and the
' button-state helpers keep browsing and editing apart. Window state and gradient corner colours
' are read from ElriVo.xml on Load and written back on Closing.
Option Compare Text

Imports SentVehiculos
Imports BD
Imports System
Imports System.IO
Imports System.Data.SqlClient
Imports System.Xml

Namespace stock
Partial Public Class VehiculosCOPIA
    Inherits System.Windows.Forms.Form

    '******************************************************
    'Variables Privadas
    '******************************************************
    Private SentVehiculos As New [SentVehiculos].Vehiculos
    ''' <summary>
    ''' Shared helper for lookups, validation and scalar queries, used by the driver search and by
    ''' the Validated handlers.
    ''' </summary>
    Private sentFuncion As New [Funcion].Funcion
    Private ann As New [Funcion].Sistema

    ''' <summary>
    ''' When True, the next VerificarDatos refetches the code list. It starts True so the first load
    ''' fills ds, and saves, cancels, deletes and searches set it again.
    ''' </summary>
    Private CargarDatos As Boolean = True
    ''' <summary>
    ''' List of vehicle codes for the company. The "Table" position of this DataSet is the current
    ''' record that all navigation moves.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' Detail row for the current vehicle code. It is replaced each time the current record
    ''' changes.
    ''' </summary>
    Private DsMover As New DataSet

    ''' <summary>
    ''' Colour names captured when a picker changes. Linea_Closing writes them to LineaColor1 and
    ''' LineaColor2, and these handlers are the only places that assign them.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        'El Diseñador de Windows Forms requiere el siguiente método
        'No lo modifique con el editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Handles both corner pickers. Refresh makes OnPaintBackground redraw the gradient with the
    ''' new colours, and the colour names are kept for saving on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        'Redibuja el formulario
        Me.Refresh()
        'Obtiene el color de las Esquinas
        Color1 = TopLeftColor.Color.Name.ToString
        ' Color.Name gives the known colour name, or a hex ARGB string for a colour that has no
        ' name.
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient that runs from the top-left colour
    ''' to the bottom-right colour across the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Cambiar esto para elegir el tipo de degradado
        Dim b As System.Drawing.Brush = Nothing
        ' LinearGradientBrush throws when the rectangle has zero width or height, for example
        ' while minimized. The empty Catch drops that error so painting does not fail.
        Try
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is disposed in Finally, so it is released whether or not the fill
            ' succeeded.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so a full repaint is needed after resizing.
    ''' Without it, only the newly exposed strips would be drawn, using the new rectangle.
    ''' </summary>
    Private Sub Vehiculo_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. "Vehiculo" = "1" restores the maximized state,
    ''' and the LineaColor keys set the corner colours. A missing file, a missing
    ''' configuration/Usuario element or an add entry without key throws and stops Load.
    ''' </summary>
    Sub Configuraciones()

        Dim AsmFileName As String
        Dim AsmFI As System.IO.FileInfo
        Dim xmlDoc As System.Xml.XmlDocument

        'Se Obtiene el nombre del Archivo de configuracion

        Dim Asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        ' Location is the full path of the running assembly file. GetDirectoryName strips the file
        ' name, so ElriVo.xml is looked up next to the executable.
        AsmFileName = Asm.Location

        AsmFileName = System.IO.Path.GetDirectoryName(AsmFileName)
        'Se abre el Archivo de Configuraciones

        AsmFI = New System.IO.FileInfo(AsmFileName & "\ElriVo.xml")
        xmlDoc = New System.Xml.XmlDocument()
        xmlDoc.Load(AsmFI.FullName)

        Dim elnode As XmlNode
        ' The indexers return the first child element with each name. Iterating the Usuario
        ' element visits every child node, which is why the loop filters on "add".
        For Each elnode In xmlDoc("configuration")("Usuario")
            If elnode.Name = "add" Then
                If elnode.Attributes.GetNamedItem("key").Value = "Vehiculo" Then
                    If elnode.Attributes.GetNamedItem("value").Value = "1" Then
                        ' Any value other than "1", including "0", opens the form in the normal
                        ' window state.
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If elnode.Attributes.GetNamedItem("key").Value = "LineaColor1" Then
                    Me.TopLeftColor.Color = Color.FromName(elnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If elnode.Attributes.GetNamedItem("key").Value = "LineaColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(elnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it loads the same file, overwrites the values of the Vehiculo,
    ''' LineaColor1 and LineaColor2 entries, and saves the file. Other keys are left as they were.
    ''' </summary>
    Private Sub Linea_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim AsmFileName As String
        Dim AsmFI As System.IO.FileInfo
        Dim xmlDoc As System.Xml.XmlDocument

        'Se Obtiene el nombre del Archivo de configuracion

        Dim Asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        AsmFileName = Asm.Location

        AsmFileName = System.IO.Path.GetDirectoryName(AsmFileName)
        'Se abre el Archivo de Configuraciones

        AsmFI = New System.IO.FileInfo(AsmFileName & "\ElriVo.xml")
        xmlDoc = New System.Xml.XmlDocument()
        xmlDoc.Load(AsmFI.FullName)

        Dim elnode As XmlNode
        For Each elnode In xmlDoc("configuration")("Usuario")
            If elnode.Name = "add" Then
                If elnode.Attributes.GetNamedItem("key").Value = "Vehiculo" Then
                    ' Only a maximized window stores "1". A minimized window stores "0", so the
                    ' next opening uses the normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        elnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        elnode.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If elnode.Attributes.GetNamedItem("key").Value = "LineaColor1" Then
                    elnode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If elnode.Attributes.GetNamedItem("key").Value = "LineaColor2" Then
                    elnode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Rewrites the whole document to disk, so entries for other forms in the same file are
        ' preserved.
        xmlDoc.Save(AsmFI.FullName)

    End Sub

    ''' <summary>
    ''' Applies fonts and foreground colours to the direct children of elControl only. Called with
    ''' Me, it styles controls placed straight on the form, and controls nested inside containers
    ''' are not visited.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        '****************************************************************
        'Sub que asigna fuentes y colores del formulario
        'segun lo especificado por el usuario en la Configuracion
        'del sistema
        '****************************************************************
        Dim unafuncion As New [Funcion].Funcion
        Dim TAMANO1 As Single
        Dim TAMANO2 As Single
        Dim TAMANO3 As Single
        Dim TAMANO4 As Single
        ' Each configured size gets a quarter point added. For example, a Principal.TAMANO1 of 8
        ' gives an 8.25 pt font.
        TAMANO1 = Principal.TAMANO1 + 0.25
        TAMANO2 = Principal.TAMANO2 + 0.25
        TAMANO3 = Principal.TAMANO3 + 0.25
        TAMANO4 = Principal.TAMANO4 + 0.25

        For Each unControl As Control In elControl.Controls
            ' Matching is by the exact runtime type name, so a control of a derived type with
            ' another name is not styled, except for TxtConta, which is listed by name.
            If unControl.GetType.Name = "TextBox" Or unControl.GetType.Name = "RadioButton" Or unControl.GetType.Name = "TxtConta" Or unControl.GetType.Name = "ComboBox" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' CByte raises an overflow error if a component returned by the helper is outside
                ' 0 to 255. The same conversion is used for every group below.
                unControl.ForeColor = Color.FromArgb(CInt(CByte(unafuncion.ColorRed(CONCOLOR1))), CInt(CByte(unafuncion.ColorGreen(CONCOLOR1))), CInt(CByte(unafuncion.ColorBlue(CONCOLOR1))))
            End If
            ' Labels and group boxes use the second size and CONCOLOR2. Check boxes reuse the
            ' first size with CONCOLOR4, and buttons use the third size with CONCOLOR3.
            If unControl.GetType.Name = "Label" Or unControl.GetType.Name = "GroupBox" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(CInt(CByte(unafuncion.ColorRed(CONCOLOR2))), CInt(CByte(unafuncion.ColorGreen(CONCOLOR2))), CInt(CByte(unafuncion.ColorBlue(CONCOLOR2))))
            End If
            If unControl.GetType.Name = "CheckBox" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(CInt(CByte(unafuncion.ColorRed(CONCOLOR4))), CInt(CByte(unafuncion.ColorGreen(CONCOLOR4))), CInt(CByte(unafuncion.ColorBlue(CONCOLOR4))))
            End If
            If unControl.GetType.Name = "Button" Then
                unControl.Font = New System.Drawing.Font("Microsoft Sans Serif", TAMANO3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                unControl.ForeColor = Color.FromArgb(CInt(CByte(unafuncion.ColorRed(CONCOLOR3))), CInt(CByte(unafuncion.ColorGreen(CONCOLOR3))), CInt(CByte(unafuncion.ColorBlue(CONCOLOR3))))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Browsing state: every action is available except save and cancel.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        Me.cmdModificar.Enabled = True
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
        Me.cmdBuscar.Enabled = True
        Me.cmdPrimero.Enabled = True
        Me.cmdAnterior.Enabled = True
        Me.cmdSiguiente.Enabled = True
        Me.cmdUltimo.Enabled = True
        Me.cmdReporte.Enabled = True
    End Sub

    ''' <summary>
    ''' Editing state: only save and cancel stay enabled, so navigation, search and delete cannot
    ''' change the current record in the middle of an edit.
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
        Me.cmdReporte.Enabled = False
    End Sub

    ''' <summary>
    ''' The string "0" is treated as "nothing to show". This lets callers pass a helper's return
    ''' value straight through, as the Validated handlers do.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String) 'SE DESPLIEGA LOS MENSAJE AL USUARIO
        If mensaje_desplegar = "0" Then
        Else
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Loads the code list only when CargarDatos is set, binds the current record, and clears the
    ''' flag. Repeated navigation therefore reuses the same list until an action asks for a reload.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ' The returned DataSet replaces ds, so BindingContext creates a new position manager
            ' for it that starts at the first row.
            ds = SentVehiculos.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Resets every input for a new entry. TextBox5 gets "0", which through TextBox5_TextChanged
    ''' selects RadioButton3.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = 0
        TextBox6.Text = ""
        Label4.Text = ""
        ' The Tags hold the selected codes. Grabar treats a TextBox3.Tag of 0 as "no driver
        ' chosen".
        TextBox3.Tag = 0
        TxtTipoTransporte.Text = ""
        LblTipoTransporte.Text = ""
        TxtModalidadTransporte.Text = ""
        LblModalidadTransporte.Text = ""
        TxtTipoTransporte.Tag = 0
        TxtModalidadTransporte.Tag = 0
        TextBox7.Text = ""
        TextBox8.Text = ""

    End Sub

    ''' <summary>
    ''' Sets captions and tooltips. TextBox4, which holds the record code, and TextBox5, which holds
    ''' the ownership value driven by the radio buttons, are kept hidden.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Cod.Chofer"
        Label6.Text = "Chapa N°"
        Label5.Text = "RUA"
        Label7.Text = "Marca"
        TextBox4.Visible = False
        TextBox5.Visible = False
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
    ''' Order matters: styling and clearing come first, then captions, then the saved window state
    ''' and colours, then browsing state. The last step loads the list and shows the first record.
    ''' </summary>
    Private Sub Vehiculos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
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

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Enters insert mode with empty fields. cmdGrabar keeps the "&amp;Grabar" caption, so Grabar
    ''' inserts.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Enters update mode. The number field is made read-only, and the caption change is what
    ''' switches Grabar to the Modificar branch.
    ''' </summary>
    Public Sub Modificar()
        Try
            TextBox1.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
            Exit Sub
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure, giving focus to the offending field.
    ''' Nothing is saved until all seven pass.
    ''' </summary>
    Public Sub Grabar()
        If TextBox1.Text.Trim = "" Then
            Mensaje("Debe cargar un código")
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Debe cargar una descripción")
            TextBox2.Focus()
            Exit Sub
        End If
        ' Tag is an Object set either by the driver search or by the binding, and 0 means no
        ' driver has been selected.
        If TextBox3.Tag = 0 Then
            Mensaje("Debe cargar una Familia a su Linea")
            TextBox3.Focus()
            Exit Sub
        End If
        If TxtTipoTransporte.Text.Trim = "" Then
            Mensaje("Debe cargar el tipo de transporte del vehículo correspondiente")
            TxtTipoTransporte.Focus()
            Exit Sub
        End If
        If TxtModalidadTransporte.Text.Trim = "" Then
            Mensaje("Debe cargar la modalidad de transporte del vehículo")
            TxtModalidadTransporte.Focus()
            Exit Sub
        End If
        If TextBox6.Text.Trim = "" Then
            Mensaje("Debe cargar el N° de chapa del vehículo")
            TextBox6.Focus()
            Exit Sub
        End If
        If TextBox8.Text.Trim = "" Then
            Mensaje("Debe cargar la marca del vehículo")
            TextBox8.Focus()
            Exit Sub
        End If
        ' Option Compare Text makes these caption comparisons case-insensitive. Only one of the
        ' two branches can match, because the caption holds a single mode.
        If cmdGrabar.Text = "&Grabar" Then
            ' The two code Tags go through Val and CStr, so a Tag of "3" is sent as "3", and a
            ' non-numeric Tag is sent as "0".
            If SentVehiculos.Insertar(TextBox1.Text, TextBox2.Text, TextBox5.Text, TextBox3.Tag, TextBox6.Text, UsuCodigo, EmpCodigo, CStr(Val(TxtModalidadTransporte.Tag)), CStr(Val(TxtTipoTransporte.Tag)), "0", TextBox8.Text) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha guardado")
                Me.Limpiar()

            End If
        End If
        ' The update is keyed by the hidden record code in TextBox4.
        If cmdGrabar.Text = "&Grabar Mod." Then
            If SentVehiculos.Modificar(Val(TextBox4.Text), TextBox2.Text, TextBox5.Text, TextBox3.Tag, TextBox6.Text, UsuCodigo, EmpCodigo, Val(TxtModalidadTransporte.Tag), Val(TxtTipoTransporte.Tag), "0", TextBox8.Text) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
            End If
        End If
        ' Common exit after either branch: the number field is editable again, the form returns to
        ' browsing state, and the list is marked for reload.
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' After an update only the caption is restored. The reload happens on the next navigation.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            ' After an insert, the list is refetched and the last position is shown. With 5 codes,
            ' Count is 5 and the position is set to 4.
            Limpiar()
            VerificarDatos()
            Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If
    End Sub

    ''' <summary>
    ''' Leaves editing without saving. In update mode only the caption is restored, so the edited
    ''' values stay on screen until the next navigation rebinds them.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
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
        ' Val of an empty or zero code is 0, so delete does nothing when no record is loaded.
        If Val(TextBox4.Text) <> 0 Then 'codigo relleno
            Dim Confirmacion As New frmMensaje
            Confirmacion.lblMensaje.Text = "Esta seguro de eliminar Vehiculo " & TextBox2.Text & "?"
            Confirmacion.ShowDialog()
            ' Deletion needs an explicit Yes from the modal confirmation form. The form is
            ' disposed whatever the answer.
            If Confirmacion.DialogResult = Windows.Forms.DialogResult.Yes Then
                If SentVehiculos.Eliminar(CType(TextBox4.Text, Long)) = True Then
                    Limpiar()
                    CargarDatos = True
                    ' The reload binds a new list, which starts again at its first row.
                    VerificarDatos()
                    Mensaje("Registro Eliminado")
                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            Confirmacion.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Each navigation first makes sure the list is loaded, then moves the position and rebinds so
    ''' the detail controls follow the new code.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        ' The position manager clamps the value to the valid range. Going back from the first row
        ' stays on row 0, and going forward from the last row stays there.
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

    ''' <summary>
    ''' Opened by typing '*' in TextBox3. It lists the company's drivers, and on OK it stores the
    ''' chosen code in the Tag, then looks up the driver number and name.
    ''' </summary>
    Public Sub Buscar_Chofer()
        Dim buscador As New Buscar
        buscador.Text = "Chofer"
        buscador.Cargar_Datos(sentFuncion.Buscar("CodChofer", "NumChofer", "DesChofer", "Choferes", EmpCodigo, 1))
        buscador.ShowDialog()
        If buscador.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim res As parametros
            res = buscador.ResultadoBusqueda
            TextBox3.Tag = res.CodBuscar
            TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox3.Tag, EmpCodigo, True)
            Label4.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox3.Tag, EmpCodigo, True)
        End If
        buscador.Dispose()
    End Sub

    ''' <summary>
    ''' The search module returns its choice in the shared Campo_clave_tablas, where 0 means nothing
    ''' was picked. The detail is loaded directly by code without moving the list position.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla_Ultimo("Vehiculos", "DesVehiculo", "codVehiculo", "Numvehiculo", "Vehiculos", "", "", "", "", "", "", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            TextBox4.Text = Campo_clave_tablas
            AsignarDataBindsBuscar(Campo_clave_tablas)
            ' Forces a reload on the next navigation. That reload restarts at row 0, so pressing
            ' Siguiente after a search shows the second record of the list.
            CargarDatos = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the record at the current position of ds. All bindings are cleared first so no control
    ''' ends up with two bindings for the same property.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As System.Data.DataSet)

        TextBox4.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtTipoTransporte.DataBindings.Clear()
        LblTipoTransporte.DataBindings.Clear()
        TxtModalidadTransporte.DataBindings.Clear()
        LblModalidadTransporte.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        Label4.DataBindings.Clear()
        '*****************************************************************************
        'DataBinding Para el Codigo Vehiculo
        '****************************************************************************
        TextBox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", ds, "Table.codVehiculo"))

        DsMover.Dispose()
        DsMover.Clear()
        ' The detail query reads the code back from TextBox4. This only works because the TextBox4
        ' binding above has already pushed the current row's value into the control.
        DsMover = SentVehiculos.DsRecorrerDescripcion(Val(TextBox4.Text), EmpCodigo)
        '*****************************************************************************
        'DataBinding Para el Numero Vehiculo
        '****************************************************************************
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NumVehiculo"))
        '*****************************************************************************
        'DataBinding Para la Descripcion del Vehiculo
        '****************************************************************************
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DesVehiculo"))
        '*****************************************************************************
        'DataBinding Para el Codigo Chofer
        '****************************************************************************
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "table.CodChofer"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.NumChofer"))
        '*****************************************************************************
        'DataBinding del tipo de propiedad del Vehículo
        '****************************************************************************
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.Propiedad"))
        '*****************************************************************************
        'DataBinding del N° de chapa del Vehículo
        '****************************************************************************
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.Chapa"))
        '*****************************************************************************
        'DataBinding del nombre del chofer
        '****************************************************************************
        Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.DesChofer"))
        '*****************************************************************************
        'DataBinding de la marca del vehículo
        '****************************************************************************
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.MARCA"))
        '*****************************************************************************
        'DataBinding de RUA
        '****************************************************************************
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.RUA"))
        '''''' Modificacion 21/12/2020
        TxtModalidadTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "table.CODMODALIDADTRANSPORTE"))
        TxtModalidadTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.NUMMODALIDADTRANSPORTE"))
        LblModalidadTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.DESMODALIDADTRANSPORTE"))
        TxtTipoTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "table.CODTIPOVEHICULO"))
        TxtTipoTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.NUMTIPOVEHICULO"))
        LblTipoTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.DESTIPOVEHICULO"))

        ' Removing these bindings leaves the loaded values in the controls but detaches them from
        ' DsMover, so typing in these fields does not write into the row. TextBox4 and the
        ' transport fields stay bound until the next call.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        Label4.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but the code comes from the search result instead of the list
    ''' position. TextBox4 is not rebound, because Buscar has already written the code into it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)

        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TxtTipoTransporte.DataBindings.Clear()
        LblTipoTransporte.DataBindings.Clear()
        TxtModalidadTransporte.DataBindings.Clear()
        LblModalidadTransporte.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        Label4.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        ' The previous detail DataSet is disposed and emptied before it is replaced by the row for
        ' the searched code.
        DsMover = SentVehiculos.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        '*****************************************************************************
        'DataBinding Para el Numero Vehiculo
        '****************************************************************************
        TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.NumVehiculo"))
        '*****************************************************************************
        'DataBinding Para la Descripcion del Vehiculo
        '****************************************************************************
        TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "Table.DesVehiculo"))
        '*****************************************************************************
        'DataBinding Para el Codigo Chofer
        '****************************************************************************
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "table.CodChofer"))
        TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.NumChofer"))
        '*****************************************************************************
        'DataBinding del tipo de propiedad del Vehículo
        '****************************************************************************
        TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.Propiedad"))
        '*****************************************************************************
        'DataBinding del N° de chapa del Vehículo
        '****************************************************************************
        TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.Chapa"))
        '*****************************************************************************
        'DataBinding del nombre del chofer
        '****************************************************************************
        Label4.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.DesChofer"))
        '*****************************************************************************
        'DataBinding de la marca del vehículo
        '****************************************************************************
        TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.MARCA"))
        '*****************************************************************************
        'DataBinding de RUA
        '****************************************************************************
        TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.RUA"))
        '*****************************************************************************
        'DataBinding de la Modalidad de transporte
        '****************************************************************************
        TxtModalidadTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "table.CODMODALIDADTRANSPORTE"))
        TxtModalidadTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.NUMMODALIDADTRANSPORTE"))
        LblModalidadTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.DESMODALIDADTRANSPORTE"))
        '*****************************************************************************
        'DataBinding del tipo de transporte
        '****************************************************************************
        TxtTipoTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Tag", DsMover, "table.CODTIPOVEHICULO"))
        TxtTipoTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.NUMTIPOVEHICULO"))
        LblTipoTransporte.DataBindings.Add(New System.Windows.Forms.Binding("Text", DsMover, "table.DESTIPOVEHICULO"))

        ' As in AsignarDataBinds, the free text fields keep their values but stop being bound. The
        ' transport fields and TextBox4 remain attached.
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        Label4.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Filters keystrokes against an allowed set: letters including ñ and accented vowels, / &amp;
    ''' # @, digits, backspace (8), Enter (13) and space. Any other character, such as "-", gets
    ''' InStr 0 and is swallowed through e.Handled.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim c As Short
        Dim buscar As Object

        c = Asc(e.KeyChar)
        buscar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#" & "@" & "0123456789" & Chr(8) & Chr(13) & " "
        If InStr(buscar, Chr(c), CompareMethod.Text) = 0 Then
            c = 0
        Else
            ' Enter is allowed through and moves to the next field. The later KeyPress handlers
            ' follow the chain 1, 2, 3, 6, 8, 7, modality, type, and finally the save button.
            If c = 13 Then
                TextBox2.Focus()
            End If
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim c As Short
        Dim buscar As Object

        c = Asc(e.KeyChar)
        buscar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#" & "@" & "0123456789" & Chr(8) & Chr(13) & " "
        If InStr(buscar, Chr(c), CompareMethod.Text) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox3.Focus()
            End If
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim c As Short
        Dim buscar As Object

        c = Asc(e.KeyChar)
        ' This set adds '*', which is intercepted below as the shortcut for the driver search.
        buscar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#" & "@" & "0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(buscar, Chr(c), CompareMethod.Text) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox6.Focus()
            End If
            '24/07/2006********************************************
            If c = 42 Then
                c = 0
                Buscar_Chofer()
            End If
            '******************************************************
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows cycle through the fields. The other KeyDown handlers continue the ring 1,
    ''' 2, 3, 6, 8, 7 and back to 1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' The helper's message is shown through Mensaje, where a return of "0" shows nothing.
        Mensaje(sentFuncion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODVEHICULO", "VEHICULOS", "NUMVEHICULO", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        '******************************************************
        'Se valida la existencia del Chofer en la Tabla
        '******************************************************
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label4, "CODCHOFER", "CHOFERES", "DESCHOFER", "NUMCHOFER", EmpCodigo))
    End Sub

    Private Sub Label4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.TextChanged
        ' The driver name is hidden when it is blank or the literal "0", for example when no
        ' driver is bound.
        If Label4.Text.Trim = "" Or Label4.Text.Trim = "0" Then
            Label4.Visible = False
        Else
            Label4.Visible = True
        End If
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeLinea()
    End Sub

    ''' <summary>
    ''' This handler reads the corner pickers, not ColorPicker1 itself, so the saved names always
    ''' reflect TopLeftColor and BottomRightColor.
    ''' </summary>
    Private Sub ColorPicker1_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPicker1.ColorChanged
        'Redibuja el formulario
        Me.Refresh()
        'Obtiene el color de las Esquinas
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    Private Sub ColorPicker2_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorPicker2.ColorChanged
        'Redibuja el formulario
        Me.Refresh()
        'Obtiene el color de las Esquinas
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Same allowed set as the other fields. Enter jumps to the plate field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim c As Short
        Dim buscar As Object

        c = Asc(e.KeyChar)
        buscar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#" & "@" & "0123456789" & Chr(8) & Chr(13) & " "
        If InStr(buscar, Chr(c), CompareMethod.Text) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox6.Focus()
            End If
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim c As Short
        Dim buscar As Object

        c = Asc(e.KeyChar)
        buscar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#" & "@" & "0123456789" & Chr(8) & Chr(13) & " "
        If InStr(buscar, Chr(c), CompareMethod.Text) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox8.Focus()
            End If
            '******************************************************
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        ' An ownership value of 1 selects RadioButton4. Anything else, including an empty string
        ' or 0, selects RadioButton3.
        If Val(TextBox5.Text.Trim) = 1 Then
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        Else
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' The radio buttons write back to TextBox5 as 0 or 1. Together with TextBox5_TextChanged,
        ' this keeps the hidden value and the visible choice in step.
        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&Grabar Mod." Then
            If RadioButton3.Checked = True Then
                TextBox5.Text = 0
            Else
                TextBox5.Text = 1
            End If
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&Grabar Mod." Then
            If RadioButton4.Checked = True Then
                TextBox5.Text = 1
            Else
                TextBox5.Text = 0
            End If
        End If
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub GroupBox7_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox7.Enter

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim c As Short
        Dim buscar As Object

        c = Asc(e.KeyChar)
        ' Unlike the other fields, this set also allows '-'.
        buscar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/-&#" & "@" & "0123456789" & Chr(8) & Chr(13) & " "
        If InStr(buscar, Chr(c), CompareMethod.Text) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TxtModalidadTransporte.Focus()
            End If
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Leave

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim c As Short
        Dim buscar As Object

        c = Asc(e.KeyChar)
        ' '*' is accepted by the filter here but then swallowed with no search attached, so it can
        ' never be typed into the brand field.
        buscar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#" & "@" & "0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(buscar, Chr(c), CompareMethod.Text) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TextBox7.Focus()
            End If
            '24/07/2006********************************************
            If c = 42 Then
                c = 0
            End If
            '******************************************************
        End If
        If c = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
    End Sub

    Private Sub TextBox7_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyUp
    End Sub


    ''' <summary>
    ''' Validar_Tabla is expected to return the modality code for the typed number, where a value
    ''' above 0 means it was found. The code becomes the Tag and the description is then looked up
    ''' by that code.
    ''' </summary>
    Private Sub TxtModalidadTransporte_Validated(sender As Object, e As EventArgs) Handles TxtModalidadTransporte.Validated
        If sentFuncion.Validar_Tabla("CODMODALIDADTRANSPORTE", "MODALIDADTRANSPORTE", "NUMMODALIDADTRANSPORTE", TxtModalidadTransporte.Text.Trim, EmpCodigo, True) > 0 Then
            TxtModalidadTransporte.Tag = sentFuncion.Validar_Tabla("CODMODALIDADTRANSPORTE", "MODALIDADTRANSPORTE", "NUMMODALIDADTRANSPORTE", TxtModalidadTransporte.Text.Trim, EmpCodigo, True)
            LblModalidadTransporte.Text = sentFuncion.Descripcion_Tabla("DESMODALIDADTRANSPORTE", "MODALIDADTRANSPORTE", "CODMODALIDADTRANSPORTE", TxtModalidadTransporte.Tag, EmpCodigo, True)
        Else
            ' A blank field is left alone without a message. Only an unknown non-blank number is
            ' reported and cleared, and the cleared text then fails Grabar's modality check.
            If TxtModalidadTransporte.Text.Trim <> "" Then
                Mensaje("No existe tipo de Modalida, Favor Verifique")
                TxtModalidadTransporte.Tag = 0
                TxtModalidadTransporte.Text = ""
                LblModalidadTransporte.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepts the typed value only if it is a vehicle-type code linked to the selected modality.
    ''' With Text "3" and a modality Tag of 2, the query looks for code 3 under modality 2.
    ''' </summary>
    Private Sub TxtTipoTransporte_Validated(sender As Object, e As EventArgs) Handles TxtTipoTransporte.Validated
        Dim idtipoTransporte As Int16
        ' Val turns non-numeric text into 0, and an empty modality Tag also becomes 0.
        idtipoTransporte = sentFuncion.ExecuteScalar("SELECT CODTIPOVEHICULO FROM TIPOVEHICULO WHERE CODTIPOVEHICULO = " & CLng(Val(TxtTipoTransporte.Text)) & " AND CODMODALIDADTRANSPORTE = " & Val(TxtModalidadTransporte.Tag))
        If idtipoTransporte > 0 Then
            TxtTipoTransporte.Tag = idtipoTransporte
            LblTipoTransporte.Text = sentFuncion.Descripcion_Tabla("DESTIPOVEHICULO", "TIPOVEHICULO", "CODTIPOVEHICULO", idtipoTransporte & "'--", EmpCodigo, True)
        Else
            ' Unlike the modality field, a blank entry also reaches this branch, so leaving the
            ' type empty shows the message and clears the Tag.
            Mensaje("No existe tipo Vehiculo, Favor Verifique si la modalidad y el tipo vehiculo corresponden")
            TxtTipoTransporte.Tag = 0
            TxtTipoTransporte.Text = ""
            LblTipoTransporte.Text = ""
        End If
    End Sub

    Private Sub TxtModalidadTransporte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtModalidadTransporte.KeyPress
        Dim c As Short
        Dim buscar As Object

        c = Asc(e.KeyChar)
        buscar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#" & "@" & "0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(buscar, Chr(c), CompareMethod.Text) = 0 Then
            c = 0
        Else
            If c = 13 Then
                TxtTipoTransporte.Focus()
            End If

            ' '*' opens the generic table search. The chosen code, number and description come
            ' back through the shared Campo_ fields, and 0 means the dialog was closed without a
            ' choice.
            If c = 42 Then
                c = 0
                MdBuscador.Buscar_Tabla("MODALIDADTRANSPORTE", "DESMODALIDADTRANSPORTE", "CODMODALIDADTRANSPORTE", "NUMMODALIDADTRANSPORTE", "Buscar Modalidad Transporte", "", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TxtModalidadTransporte.Tag = Campo_clave_tablas
                    TxtModalidadTransporte.Text = Campo_numero_tablas
                    LblModalidadTransporte.Text = Campo_descripcion_tablas
                End If
            End If
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTipoTransporte_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtTipoTransporte.KeyPress
        Dim c As Short
        Dim buscar As Object

        c = Asc(e.KeyChar)
        buscar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#" & "@" & "0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(buscar, Chr(c), CompareMethod.Text) = 0 Then
            c = 0
        Else
            If c = 13 Then
                cmdGrabar.Focus()
            End If

            If c = 42 Then
                c = 0
                ' The sixth argument carries a condition built from the modality Tag, so the type
                ' list depends on a modality having been chosen first. The code column is also
                ' passed as the number column, which is why the Text holds the code itself.
                MdBuscador.Buscar_Tabla("TIPOVEHICULO", "DESTIPOVEHICULO", "CODTIPOVEHICULO", "CODTIPOVEHICULO", "Buscar Tipo Vehiculo", " CODMODALIDADTRANSPORTE = " & TxtModalidadTransporte.Tag & " AND " & EmpCodigo & " = ", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    TxtTipoTransporte.Tag = Campo_clave_tablas
                    TxtTipoTransporte.Text = Campo_numero_tablas
                    LblTipoTransporte.Text = Campo_descripcion_tablas
                End If
            End If
        End If
        If c = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
End Namespace

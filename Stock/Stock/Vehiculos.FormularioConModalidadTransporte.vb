' Windows Forms screen for browsing and maintaining the current company's vehicle records
' (EmpCodigo). Each record has a code, description, driver, ownership flag, plate, Rua, transport
' modality, vehicle type and brand. A list of vehicle codes is loaded into ds and stepped through
' with the form's BindingContext. For each position, the full row is fetched into DsMover and
' copied into the controls. The caption of cmdGrabar doubles as the mode flag: "&Grabar" means
' insert and "&Grabar Mod." means update, and Grabar, Cancelar and the radio-button handlers all
' read it. Window state and gradient colours round-trip through ElriVo.xml: they are read on Load
' and written on Closing.
Imports System.Xml
Imports SentVehiculos
Imports Funcion
Imports System.Data.SqlClient
Imports System.Math
Imports System

Namespace stock
Public Class Vehiculos
    ''' <summary>
    ''' Data-access object behind the vehicle calls: DsRecorrerCodigo gives the code list,
    ''' DsRecorrerDescripcion the detail row, and Insertar, Modificar and Eliminar do the writes.
    ''' </summary>
    Dim SentVehiculos As New SentVehiculos.Vehiculos
    ''' <summary>
    ''' Lookup and validation helper used for code-to-description lookups, the Validated checks and
    ''' raw queries through CargarDataTable.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    Dim ann As New Funcion.Sistema
    'VARIABLES DE VERIFICACION DE DATOS ********************************************
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' ds holds the company's list of vehicle codes that navigation moves through. DsMover holds
    ''' the detail row for the current code and is replaced on every AsignarDataBinds or
    ''' AsignarDataBindsBuscar call.
    ''' </summary>
    Dim ds, DsMover As New Data.DataSet
    ''' <summary>
    ''' Colour names cached by the colour-change handlers. The Closing handler writes them back into
    ''' the VehiculoColor1 and VehiculoColor2 entries.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' Repaints with the new colours and caches both colour names, which the Closing handler writes
    ''' to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' across the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush

        ' LinearGradientBrush throws on an empty rectangle, as when the form is minimized. The
        ' empty Catch then skips painting, and the Finally still disposes any brush that was
        ' created. br stays Nothing if the constructor threw, hence the check.
        Try
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so each resize forces a full repaint to stretch it
    ''' to the new size.
    ''' </summary>
    Private Sub Vehiculo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. The file must exist and contain
    ''' configuration/Usuario, and every "add" element there needs both a "key" and a "value"
    ''' attribute, or this throws.
    ''' </summary>
    Public Sub Configuraciones()
        ' The settings file is looked up beside the running assembly, not in the working
        ' directory, so it is found regardless of how the program was started.
        Dim myAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim str As String = myAssembly.Location
        Dim s As String = str
        s = System.IO.Path.GetDirectoryName(str)
        Dim fptr As System.IO.FileInfo
        Dim dc As Xml.XmlNode
        fptr = New System.IO.FileInfo(s & "\ElriVo.xml")
        Dim mydoc As New Xml.XmlDocument
        mydoc.Load(fptr.FullName)

        ' Only "add" children of configuration/Usuario are considered, and only three keys matter.
        ' "Vehiculo" maximizes the window when its value is "1" and restores it otherwise.
        ' VehiculoColor1 and VehiculoColor2 hold colour names. Other keys are ignored.
        For Each dc In mydoc.Item("configuration")("Usuario")
            If dc.Name = "add" Then
                If dc.Attributes.GetNamedItem("key").Value = "Vehiculo" Then
                    If dc.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal

                    End If

                End If
                If dc.Attributes.GetNamedItem("key").Value = "VehiculoColor1" Then
                    ' Colours are stored by name, so Color.FromName turns the saved text back into
                    ' a Color.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(dc.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If dc.Attributes.GetNamedItem("key").Value = "VehiculoColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(dc.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: it loads the same file, rewrites the values of the same three
    ''' keys and saves. Window state is stored as "1" when maximized and "0" otherwise. Keys missing
    ''' from the file are not added. No Try surrounds the load or save, so a missing or unwritable
    ''' file raises out of this handler.
    ''' </summary>
    Private Sub Vehiculos_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim myAssembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim str As String = myAssembly.Location
        Dim s As String = str
        s = System.IO.Path.GetDirectoryName(str)
        Dim fptr As System.IO.FileInfo
        Dim dc As Xml.XmlNode
        fptr = New System.IO.FileInfo(s & "\ElriVo.xml")
        Dim mydoc As New Xml.XmlDocument
        mydoc.Load(fptr.FullName)

        ' Walks the same node list as Configuraciones, changing only the value attributes in
        ' memory before the single save below.
        For Each dc In mydoc.Item("configuration")("Usuario")
            If dc.Name = "add" Then
                If dc.Attributes.GetNamedItem("key").Value = "Vehiculo" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        dc.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        dc.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If dc.Attributes.GetNamedItem("key").Value = "VehiculoColor1" Then
                    dc.Attributes.GetNamedItem("value").Value = Color1
                End If
                If dc.Attributes.GetNamedItem("key").Value = "VehiculoColor2" Then
                    dc.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        mydoc.Save(fptr.FullName)
    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl and hooks Escape on them. There is no recursion, so
    ''' controls nested inside group boxes or panels keep their own fonts and colours and don't
    ''' receive the Escape handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim objControl As Control
        Dim IFuncion As New Funcion.Funcion
        ' Font sizes are the shared Principal sizes plus a quarter point. For example, a TAMANO1
        ' of 8 becomes 8.25.
        Dim TAMANO1 As Single = Principal.TAMANO1 + 0.25
        Dim TAMANO2 As Single = Principal.TAMANO2 + 0.25
        Dim TAMANO3 As Single = Principal.TAMANO3 + 0.25
        Dim TAMANO4 As Single = Principal.TAMANO4 + 0.25

        For Each objControl In elControl.Controls
            ' Every direct child gets Salir in addition to its own KeyPress handlers, so Escape
            ' closes the form from any of them.
            AddHandler objControl.KeyPress, AddressOf Me.Salir
            ' Matching is on the exact runtime type name, so a derived control is styled only if
            ' its class is literally named one of these. Text-entry controls get TAMANO1 and the
            ' CONCOLOR1 colour.
            If objControl.GetType().Name = "TextBox" Or objControl.GetType().Name = "RadioButton" Or objControl.GetType().Name = "TxtConta" Or objControl.GetType().Name = "ComboBox" Then
                objControl.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each CONCOLOR value is split into red, green and blue by the Funcion helpers and
                ' recombined with Color.FromArgb.
                objControl.ForeColor = Color.FromArgb(IFuncion.ColorRed(CONCOLOR1), IFuncion.ColorGreen(CONCOLOR1), IFuncion.ColorBlue(CONCOLOR1))
            End If

            ' Labels and group boxes use TAMANO2 with CONCOLOR2. Check boxes use TAMANO1 with
            ' CONCOLOR4, and buttons use TAMANO3 with CONCOLOR3.
            If objControl.GetType().Name = "Label" Or objControl.GetType().Name = "GroupBox" Then
                objControl.Font = New Font("Microsoft Sans Serif", TAMANO2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                objControl.ForeColor = Color.FromArgb(IFuncion.ColorRed(CONCOLOR2), IFuncion.ColorGreen(CONCOLOR2), IFuncion.ColorBlue(CONCOLOR2))
            End If
            If objControl.GetType().Name = "CheckBox" Then
                objControl.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                objControl.ForeColor = Color.FromArgb(IFuncion.ColorRed(CONCOLOR4), IFuncion.ColorGreen(CONCOLOR4), IFuncion.ColorBlue(CONCOLOR4))
            End If
            If objControl.GetType().Name = "Button" Then
                objControl.Font = New Font("Microsoft Sans Serif", TAMANO3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                objControl.ForeColor = Color.FromArgb(IFuncion.ColorRed(CONCOLOR3), IFuncion.ColorGreen(CONCOLOR3), IFuncion.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Escape. Any other key passes through untouched to the control's own
        ' handlers.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 27 Then Me.Close()

    End Sub
    ''' <summary>
    ''' Browse mode: everything except Grabar and Cancelar is enabled.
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
        cmdReporte.Enabled = True

    End Sub
    ''' <summary>
    ''' Edit mode, the exact inverse of HabilitarBotones. Navigation, search, delete and report are
    ''' disabled so they can't run while a record is being entered or changed.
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
        cmdReporte.Enabled = False
    End Sub
    ''' <summary>
    ''' The text "0" means there is nothing to report, so validator results can be passed here
    ''' directly. Any other text shows an auto-hiding, fading popup titled ElriVo.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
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
    ''' Lazy reload: when flagged, it replaces ds with a fresh code list for EmpCodigo and shows its
    ''' current row, then clears the flag. Repeated navigation therefore reuses the same list until
    ''' a save, cancel or delete marks it stale again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = SentVehiculos.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Resets the inputs for a new record. The Tags hold the hidden internal codes that Grabar
    ''' sends, so they are reset to 0 as well. TextBox3.Tag = 0 is exactly what Grabar treats as "no
    ''' driver chosen".
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        ' The hidden ownership flag is set to 0 rather than blank. Its TextChanged handler then
        ' checks RadioButton3.
        TextBox5.Text = 0
        TextBox6.Text = ""
        TextBox7.Text = ""

        Label4.Text = ""
        TextBox3.Tag = 0
        txtMarca.Text = ""
        txtModalidadTransporte.Text = "" : lblModalidadTransporte.Text = ""
        txtModalidadTransporte.Tag = 0
        txtTipoVehiculo.Text = "" : lblTipoVehiculo.Text = ""
        txtTipoVehiculo.Tag = 0

    End Sub
    ''' <summary>
    ''' Sets fixed Spanish captions and tooltips. TextBox4 (the internal vehicle code) and TextBox5
    ''' (the ownership flag) are hidden. The user sees the visible number and the radio buttons
    ''' instead.
    ''' </summary>
    Sub texto()
        Label1.Text = "Código"
        Label2.Text = "Descripción"
        Label3.Text = "Cod.Chofer"
        Label6.Text = "Chapa N°"
        Label5.Text = "Rua"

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
    ''' Order of the startup steps: style and hook controls, blank the fields, set captions, apply
    ''' the saved window and colour settings, enter browse mode, and finally load ds, which fills
    ''' the fields from its first row.
    ''' </summary>
    Private Sub Vehiculos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
    ''' Starts an insert. cmdGrabar keeps the caption "&amp;Grabar", which Grabar reads as insert.
    ''' </summary>
    Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox1.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        End Try
    End Sub
    ''' <summary>
    ''' Starts an update of the displayed record. The visible code is locked because the update is
    ''' keyed on the hidden TextBox4 code. The changed caption routes Grabar to
    ''' SentVehiculos.Modificar.
    ''' </summary>
    Sub Modificar()
        Try
            TextBox1.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox2.Focus()
        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally
        End Try
    End Sub
    Sub Grabar()
        ' Checks run in order: code, then description, then driver (TextBox3.Tag not 0). The first
        ' failure shows a message, focuses that field and saves nothing, leaving the form in edit
        ' mode.
        If TextBox1.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            TextBox1.Focus()
        Else
            If TextBox2.Text.Trim = "" Then
                Mensaje("Ingrese una descripción")
                TextBox2.Focus()
            Else
                If TextBox3.Tag = 0 Then
                    Mensaje("Ingrese un Chofer")
                    TextBox3.Focus()
                Else
                    If cmdGrabar.Text = "&Grabar" Then
                        ' The insert sends the visible number from TextBox1, and the modality and
                        ' type codes from their Tags as strings. An unset Tag of 0 is sent as "0".
                        ' On failure, Exit Sub keeps edit mode so the user can retry or cancel.
                        If SentVehiculos.Insertar(TextBox1.Text, TextBox2.Text, TextBox5.Text, TextBox3.Tag, TextBox6.Text, UsuCodigo, EmpCodigo, TextBox7.Text, CStr(txtModalidadTransporte.Tag), CStr(txtTipoVehiculo.Tag), txtMarca.Text) = True Then
                            Mensaje("Registro guardado correctamente")
                        Else
                            Mensaje("El registro no se ha guardado")
                            Exit Sub
                        End If
                    Else
                        ' The update is keyed by the internal code: Val(TextBox4.Text) turns "57"
                        ' into 57, and a blank into 0.
                        If SentVehiculos.Modificar(Val(TextBox4.Text), TextBox2.Text, TextBox5.Text, TextBox3.Tag, TextBox6.Text, UsuCodigo, EmpCodigo, TextBox7.Text, txtModalidadTransporte.Tag, txtTipoVehiculo.Tag, txtMarca.Text) = True Then
                            Mensaje("Registro Modificado")
                        Else
                            Mensaje("Registro No se Modifico")
                            Exit Sub
                        End If
                    End If

                    ' Both successful paths return to browse mode and mark ds stale, so the next
                    ' VerificarDatos fetches a list that includes the change.
                    TextBox1.ReadOnly = False
                    HabilitarBotones()
                    cmdNuevo.Focus()
                    CargarDatos = True
                    ' After an update, only the caption is restored and the record stays on
                    ' screen. After an insert, the fields are cleared, the list is reloaded and
                    ' positioned on its last row, and the detail is rebound.
                    If cmdGrabar.Text = "&Grabar Mod." Then
                        cmdGrabar.Text = "&Grabar"
                    Else
                        Limpiar()
                        VerificarDatos()
                        ' Count - 1 is the last row. For example, with 12 codes in the reloaded
                        ' list, Position becomes 11.
                        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
                        AsignarDataBinds(ds)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaves edit mode. After a cancelled update, only the caption is restored and the fields keep
    ''' what is shown. After a cancelled insert, the fields are cleared and VerificarDatos reloads
    ''' ds (CargarDatos was just set) and shows its current row.
    ''' </summary>
    Sub Cancelar()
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
    Sub Eliminar()
        ' Runs only when a record is displayed, that is, when the hidden code is not 0. The
        ' deletion goes ahead only if frmMensaje returns Yes.
        If Val(TextBox4.Text) <> 0 Then
            Dim frmConfirmacion As New frmMensaje
            frmConfirmacion.lblMensaje.Text = "Esta seguro de eliminar Vehiculo " + TextBox2.Text + "?"
            frmConfirmacion.ShowDialog()

            If frmConfirmacion.DialogResult = DialogResult.Yes Then
                ' On success, the list is rebuilt from the database and its current row shown. On
                ' failure, the displayed record is left as it was.
                If SentVehiculos.Eliminar(TextBox4.Text) = True Then
                    Limpiar()
                    CargarDatos = True
                    VerificarDatos()
                    Mensaje("Registro Eliminado")

                Else
                    Mensaje("Registro no fue Eliminado")
                End If
            End If
            frmConfirmacion.Dispose()
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation step first reloads ds if it is stale, then moves the ds position and rebinds
    ''' the detail. CurrencyManager clamps Position to the range 0 to Count - 1.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    Sub Anterior()
        VerificarDatos()
        ' At the first row, the position -1 is clamped back to 0, so Anterior stays on the first
        ' record. Siguiente behaves the same way at the last row.
        BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Sub Siguiente()
        VerificarDatos()
        BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)
    End Sub
    Sub Ultimo()
        VerificarDatos()
        BindingContext(ds, "Table").Position = BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)
    End Sub
    ''' <summary>
    ''' The shared CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus values tell
    ''' BuscarCodigo which table and columns to search, so they must be set before ShowDialog.
    ''' </summary>
    Sub Buscar_Chofer()
        Dim FrmBuscarCodigo As New BuscarCodigo
        CodigoBus = "CODCHOFER"
        NumCodigoBus = "NUMCHOFER"
        DescripcionBus = "DESCHOFER"
        NombretablaBus = "CHOFERES"
        FrmBuscarCodigo.Text = "Chofer"
        FrmBuscarCodigo.ShowDialog()
        If FrmBuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultadoBus As parametros
            resultadoBus = FrmBuscarCodigo.ResultadoBusqueda
            ' On OK, the Tag keeps the internal driver code. The visible number and the driver
            ' name are fetched from CHOFERES for the current company. Cancelling leaves the driver
            ' fields unchanged.
            TextBox3.Tag = resultadoBus.CodBuscar
            TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox3.Tag, EmpCodigo)
            Label4.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox3.Tag, EmpCodigo)
        End If
        FrmBuscarCodigo.Dispose()
    End Sub
    ''' <summary>
    ''' Vehicle search uses the same shared search settings, pointed at VEHICULOS.
    ''' </summary>
    Sub Buscar()
        Dim FrmBuscarCodigo As New BuscarCodigo
        CodigoBus = "CODVEHICULO"
        NumCodigoBus = "NUMVEHICULO"
        DescripcionBus = "DESVEHICULO"
        NombretablaBus = "VEHICULOS"
        FrmBuscarCodigo.Text = "Vehiculo"
        FrmBuscarCodigo.ShowDialog()
        If FrmBuscarCodigo.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultadoBus As parametros
            resultadoBus = FrmBuscarCodigo.ResultadoBusqueda
            ' The picked internal code goes straight into TextBox4 and its detail is loaded. The
            ' ds position is not moved, so the next navigation step continues from the previously
            ' browsed row.
            TextBox4.Text = resultadoBus.CodBuscar
            AsignarDataBindsBuscar(CLng(resultadoBus.CodBuscar))
        End If
        FrmBuscarCodigo.Dispose()
    End Sub

    'SENTENCIAS PARA ASIGNAR LOS DATASBIN A LOS INPUTBOX**********************************************
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        ' TextBox4 is bound to ds so it follows the BindingContext position and yields the current
        ' code. The other controls are filled from the DsMover row for that code. The old bindings
        ' are removed first so each control carries at most one binding per property.
        TextBox4.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        Label4.DataBindings.Clear()
        txtTipoVehiculo.DataBindings.Clear() : txtModalidadTransporte.DataBindings.Clear() : txtMarca.DataBindings.Clear()
        lblTipoVehiculo.DataBindings.Clear() : lblModalidadTransporte.DataBindings.Clear()

        ' From here on, TextBox4.Text holds the current row's codVehiculo, which is read
        ' immediately below.
        TextBox4.DataBindings.Add(New Binding("Text", ds, "Table.codVehiculo"))
        DsMover.Dispose()
        DsMover.Clear()
        ' For an empty list, the text stays blank and Val gives 0.
        DsMover = SentVehiculos.DsRecorrerDescripcion(Val(TextBox4.Text), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NumVehiculo"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DesVehiculo"))
        ' TextBox3 is bound twice: the Tag gets the internal driver code that Grabar checks, and
        ' the Text gets the visible driver number.
        TextBox3.DataBindings.Add(New Binding("Tag", DsMover, "table.CodChofer"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "table.NumChofer"))
        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "table.Propiedad"))
        TextBox6.DataBindings.Add(New Binding("Text", DsMover, "table.Chapa"))
        TextBox7.DataBindings.Add(New Binding("Text", DsMover, "table.Rua"))
        Label4.DataBindings.Add(New Binding("Text", DsMover, "table.DesChofer"))
        ' The Tag is bound first so the check below sees this row's type code. A value of 0 means
        ' no type, and the code text is shown only when one is set. The same pattern follows for
        ' modality.
        txtTipoVehiculo.DataBindings.Add(New Binding("Tag", DsMover, "table.CODTIPOVEHICULO"))
        If Not txtTipoVehiculo.Tag = 0 Then
            txtTipoVehiculo.DataBindings.Add(New Binding("Text", DsMover, "table.CODTIPOVEHICULO"))
        Else
            txtTipoVehiculo.Text = ""
        End If
        lblTipoVehiculo.DataBindings.Add(New Binding("Text", DsMover, "table.DESTIPOVEHICULO"))
        txtModalidadTransporte.DataBindings.Add(New Binding("Tag", DsMover, "table.CODMODALIDADTRANSPORTE"))
        If Not txtModalidadTransporte.Tag = 0 Then
            txtModalidadTransporte.DataBindings.Add(New Binding("Text", DsMover, "table.CODMODALIDADTRANSPORTE"))
        Else
            txtModalidadTransporte.Text = ""
        End If
        lblModalidadTransporte.DataBindings.Add(New Binding("Text", DsMover, "table.DESMODALIDADTRANSPORTE"))
        txtMarca.DataBindings.Add(New Binding("Text", DsMover, "table.MARCA"))

        ' Clearing the detail bindings leaves the values already copied into the controls but
        ' detaches them from DsMover. Typing therefore doesn't write into DsMover, and the next
        ' call starts without bindings. TextBox4 keeps its binding to ds.
        lblTipoVehiculo.DataBindings.Clear() : lblModalidadTransporte.DataBindings.Clear() : txtMarca.DataBindings.Clear()
        txtTipoVehiculo.DataBindings.Clear() : txtModalidadTransporte.DataBindings.Clear() : TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear() : TextBox3.DataBindings.Clear() : TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear() : TextBox7.DataBindings.Clear() : Label4.DataBindings.Clear()

    End Sub
    ''' <summary>
    ''' Same filling as AsignarDataBinds, but for a given internal code rather than the current ds
    ''' position. TextBox4 is left as Buscar set it and is not bound.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        Label4.DataBindings.Clear()
        txtMarca.DataBindings.Clear() : txtTipoVehiculo.DataBindings.Clear() : txtModalidadTransporte.DataBindings.Clear()
        lblTipoVehiculo.DataBindings.Clear() : lblModalidadTransporte.DataBindings.Clear()
        DsMover.Dispose()
        DsMover.Clear()
        ' Loads the detail row for the searched code. If the code is not found, the bindings have
        ' no row to copy and the controls keep their previous values.
        DsMover = SentVehiculos.DsRecorrerDescripcion(parametro_busqueda, EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NumVehiculo"))
        TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.DesVehiculo"))
        TextBox3.DataBindings.Add(New Binding("Tag", DsMover, "table.CodChofer"))
        TextBox3.DataBindings.Add(New Binding("Text", DsMover, "table.NumChofer"))
        TextBox5.DataBindings.Add(New Binding("Text", DsMover, "table.Propiedad"))
        TextBox6.DataBindings.Add(New Binding("Text", DsMover, "table.Chapa"))
        TextBox7.DataBindings.Add(New Binding("Text", DsMover, "table.Rua"))
        Label4.DataBindings.Add(New Binding("Text", DsMover, "table.DesChofer"))
        txtTipoVehiculo.DataBindings.Add(New Binding("Tag", DsMover, "table.CODTIPOVEHICULO"))
        If Not txtTipoVehiculo.Tag = 0 Then
            txtTipoVehiculo.DataBindings.Add(New Binding("Text", DsMover, "table.CODTIPOVEHICULO"))
        Else
            txtTipoVehiculo.Text = ""
        End If
        lblTipoVehiculo.DataBindings.Add(New Binding("Text", DsMover, "table.DESTIPOVEHICULO"))
        txtModalidadTransporte.DataBindings.Add(New Binding("Tag", DsMover, "table.CODMODALIDADTRANSPORTE"))
        If Not txtModalidadTransporte.Tag = 0 Then
            txtModalidadTransporte.DataBindings.Add(New Binding("Text", DsMover, "table.CODMODALIDADTRANSPORTE"))
        Else
            txtModalidadTransporte.Text = ""
        End If
        lblModalidadTransporte.DataBindings.Add(New Binding("Text", DsMover, "table.DESMODALIDADTRANSPORTE"))
        txtMarca.DataBindings.Add(New Binding("Text", DsMover, "table.MARCA"))

        ' The controls are detached again so they hold a plain snapshot of the row, just as
        ' AsignarDataBinds leaves them.
        lblTipoVehiculo.DataBindings.Clear() : lblModalidadTransporte.DataBindings.Clear() : txtMarca.DataBindings.Clear()
        TextBox1.DataBindings.Clear() : TextBox2.DataBindings.Clear() : TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear() : TextBox6.DataBindings.Clear() : TextBox7.DataBindings.Clear()
        Label4.DataBindings.Clear()
        txtTipoVehiculo.DataBindings.Clear() : txtModalidadTransporte.DataBindings.Clear()

    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Per-field key filter: a character not found in the shared StringCadena is discarded by
        ' setting e.Handled. Enter moves on to the next field, but only if Enter itself is in
        ' StringCadena.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
            ' An asterisk (code 42) opens the driver lookup and is swallowed so it never appears
            ' in the box. This branch is reached only when StringCadena contains the asterisk.
            If KeyAscii = 42 Then
                KeyAscii = 0
                Buscar_Chofer()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down step through the fields in order: TextBox1, TextBox2, TextBox3, TextBox6,
    ''' TextBox7, RadioButton3, with the modality, type and brand fields forming a second chain.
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
        Dim mensaje1 As String
        ' Checks the entered code against NUMVEHICULO in VEHICULOS for the company. cmdGrabar is
        ' passed in so the helper can see the current mode. Any message it returns is shown unless
        ' it is "0".
        mensaje1 = sentFuncion.crear_validated_codigo(cmdGrabar, TextBox1, TextBox2, "CODVEHICULO", "VEHICULOS", "NUMVEHICULO", EmpCodigo)
        Mensaje(mensaje1)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim mensaje1 As String
        ' Validates the typed driver number against CHOFERES and fills Label4 with the matching
        ' name. Any resulting message is shown through Mensaje.
        mensaje1 = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox3, Label4, "CODCHOFER", "CHOFERES", "DESCHOFER", "NUMCHOFER", EmpCodigo)
        Mensaje(mensaje1)
    End Sub
    Private Sub Label4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.TextChanged
        ' Hides the driver-name label whenever there is no real name, blank or "0", as after
        ' Limpiar.
        If Label4.Text.Trim = "" Or Label4.Text.Trim = "0" Then
            Label4.Visible = False
        Else
            Label4.Visible = True
        End If
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeVehiculo()
    End Sub
    ''' <summary>
    ''' Same caching as ColorChanged, so Closing saves whatever is on screen.
    ''' </summary>
    Private Sub ColorPicker1_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPicker1.ColorChanged
        Me.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    Private Sub ColorPicker2_ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorPicker2.ColorChanged
        Me.Refresh()
        Me.Color1 = Me.TopLeftColor.Color.Name.ToString
        Me.Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fixed whitelist of letters (Spanish accented ones included), digits, the symbols / &amp; #
    ''' @, backspace (8), Enter (13) and space. Anything else is dropped.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim tecla As Object
        tecla = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "
        If InStr(tecla, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim tecla As Object
        tecla = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " "
        If InStr(tecla, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter continues to TextBox7 only while editing, when Grabar is enabled. In browse
            ' mode it jumps to cmdNuevo.
            If KeyAscii = 13 Then
                If cmdGrabar.Enabled Then
                    TextBox7.Focus()
                Else
                    cmdNuevo.Focus()
                End If
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        ' Mirrors the hidden flag onto the radio buttons. Val(" 1 ") = 1 selects RadioButton4,
        ' while "0", "" or "2" select RadioButton3.
        If Val(TextBox5.Text.Trim) = 1 Then
            RadioButton3.Checked = False
            RadioButton4.Checked = True
        Else
            RadioButton3.Checked = True
            RadioButton4.Checked = False
        End If
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' Writes the choice back into TextBox5: 0 for RadioButton3 and 1 for RadioButton4. That
        ' fires TextBox5_TextChanged, which sets the same radio states, so the exchange settles
        ' after one round. The guard compares the caption against both mode captions.
        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&Grabar Mod." Then
            If RadioButton3.Checked Then
                TextBox5.Text = 0
            Else
                TextBox5.Text = 1
            End If
        End If
    End Sub
    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        ' Same write-back as RadioButton3, seen from the other button, so whichever one changes,
        ' TextBox5 ends up consistent.
        If cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&Grabar Mod." Then
            If RadioButton4.Checked Then
                TextBox5.Text = 1
            Else
                TextBox5.Text = 0
            End If
        End If
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                ' Down from TextBox7 leaves the text boxes for the ownership radio buttons.
                RadioButton3.Focus()
        End Select

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to the modality code.
            If KeyAscii = 13 Then
                txtModalidadTransporte.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub


    Private Sub txtModalidadTransporte_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtModalidadTransporte.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                txtTipoVehiculo.Focus()
        End Select

    End Sub

    Private Sub txtModalidadTransporte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtModalidadTransporte.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtTipoVehiculo.Focus()
            End If
            If KeyAscii = 42 Then

                ' The asterisk opens the shared MdBuscador lookup over MODALIDADTRANSPORTE. A
                ' nonzero Campo_clave_tablas means a row was picked, so its code, number and
                ' description fill the Tag, Text and label. A zero leaves the fields untouched.
                MdBuscador.Buscar_Tabla("MODALIDADTRANSPORTE", "DESMODALIDADTRANSPORTE", "CODMODALIDADTRANSPORTE", "NUMMODALIDADTRANSPORTE", "Buscar Modalidad Transporte", "", "", "", "", "", "", "", "", "", "", "", "")
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    txtModalidadTransporte.Tag = MdBuscador.Campo_clave_tablas
                    txtModalidadTransporte.Text = MdBuscador.Campo_numero_tablas
                    lblModalidadTransporte.Text = MdBuscador.Campo_descripcion_tablas

                End If

                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtModalidadTransporte_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtModalidadTransporte.Validated
        Dim mensaje1 As String
        ' Validates the typed modality number and fills its label. The Tag is then re-resolved
        ' from the number via Validar_Tabla, so it matches the Text even when the number was typed
        ' by hand. Grabar sends this Tag.
        mensaje1 = sentFuncion.validacion_codigo_tabla_dependiente(cmdGrabar, txtModalidadTransporte, lblModalidadTransporte, "codMODALIDADTRANSPORTE", "MODALIDADTRANSPORTE", "DESMODALIDADTRANSPORTE", "NUMMODALIDADTRANSPORTE", EmpCodigo)
        Mensaje(mensaje1)
        txtModalidadTransporte.Tag = sentFuncion.Validar_Tabla("codMODALIDADTRANSPORTE", "MODALIDADTRANSPORTE", "NUMMODALIDADTRANSPORTE", txtModalidadTransporte.Text, EmpCodigo)
    End Sub

    Private Sub txtTipoVehiculo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtTipoVehiculo.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtModalidadTransporte.Focus()
            Case Keys.Down
                txtMarca.Focus()
        End Select

    End Sub

    Private Sub txtTipoVehiculo_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtTipoVehiculo.TextChanged

    End Sub

    Private Sub txtMarca_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtMarca.TextChanged

    End Sub

    Private Sub txtTipoVehiculo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtTipoVehiculo.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtMarca.Focus()
            End If
            If KeyAscii = 42 Then
                ' With a modality chosen (Tag not 0 or Text not blank), the lookup lists only
                ' vehicle types of that modality, filtered on the modality Tag.
                If Not txtModalidadTransporte.Tag = 0 Or Not txtModalidadTransporte.Text = "" Then
                    MdBuscador.Buscar_Tabla("TIPOVEHICULO TV JOIN MODALIDADTRANSPORTE MT ON TV.CODMODALIDADTRANSPORTE = MT.CODMODALIDADTRANSPORTE", "TV.DESTIPOVEHICULO", "TV.CODTIPOVEHICULO", "TV.CODTIPOVEHICULO", "Buscar Tipo de Vehículo", "TV.CODMODALIDADTRANSPORTE = " & txtModalidadTransporte.Tag & "  AND 1=", "", "", "MT.DESMODALIDADTRANSPORTE", "Tipo de Transporte", "", "", "", "", "", "", "")
                    If MdBuscador.Campo_clave_tablas <> 0 Then
                        txtTipoVehiculo.Tag = MdBuscador.Campo_clave_tablas
                        txtTipoVehiculo.Text = MdBuscador.Campo_numero_tablas
                        lblTipoVehiculo.Text = MdBuscador.Campo_descripcion_tablas
                    End If
                Else
                    ' Without a modality, all types are listed and the fourth column passed is
                    ' TV.CODMODALIDADTRANSPORTE. The value read back from Campo_numero_tablas is
                    ' then used as the modality code. In this branch the type's Text shows its
                    ' internal code.
                    MdBuscador.Buscar_Tabla("TIPOVEHICULO TV JOIN MODALIDADTRANSPORTE MT ON TV.CODMODALIDADTRANSPORTE = MT.CODMODALIDADTRANSPORTE", "TV.DESTIPOVEHICULO", "TV.CODTIPOVEHICULO", "TV.CODMODALIDADTRANSPORTE", "Buscar Tipo de Vehículo", "  1=1", "", "", "MT.DESMODALIDADTRANSPORTE", "Tipo de Transporte", "", "", "", "", "", "", "")
                    If MdBuscador.Campo_clave_tablas <> 0 Then
                        txtTipoVehiculo.Tag = MdBuscador.Campo_clave_tablas
                        txtTipoVehiculo.Text = MdBuscador.Campo_clave_tablas
                        lblTipoVehiculo.Text = MdBuscador.Campo_descripcion_tablas
                        txtModalidadTransporte.Tag = MdBuscador.Campo_numero_tablas
                        txtModalidadTransporte.Text = sentFuncion.Descripcion_Tabla("NUMMODALIDADTRANSPORTE", "MODALIDADTRANSPORTE", "CODMODALIDADTRANSPORTE", txtModalidadTransporte.Tag, EmpCodigo)
                        lblModalidadTransporte.Text = sentFuncion.Descripcion_Tabla("DESMODALIDADTRANSPORTE", "MODALIDADTRANSPORTE", "CODMODALIDADTRANSPORTE", txtModalidadTransporte.Tag, EmpCodigo)
                    End If
                End If

                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Private Sub txtTipoVehiculo_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtTipoVehiculo.Validated
        ' A blank entry clears the type. Otherwise Validar_Tabla turns the entry into a type code,
        ' and 0 means no such type, which clears the fields and reports it.
        If txtTipoVehiculo.Text.Trim <> "" Then
            Dim CODTIPOVEHICULO As Short = sentFuncion.Validar_Tabla("CODTIPOVEHICULO", "TIPOVEHICULO", "CODTIPOVEHICULO = '" & txtTipoVehiculo.Text.Trim.Replace("'", "''") & "'----", "DE DONDE LLEGASTE NI PREGUNTE,MLO UNICO QUE SE ES QUE QUIER OCON USTÉ, QUEDARME CONTIGO HASTA EL AMANECER", EmpCodigo)
            If CODTIPOVEHICULO = 0 Then
                txtTipoVehiculo.Tag = 0
                txtTipoVehiculo.Text = ""
                lblTipoVehiculo.Text = ""
                Mensaje("Código no existe")
            Else
                txtTipoVehiculo.Tag = CODTIPOVEHICULO
                ' The type's own code doubles as its display text.
                txtTipoVehiculo.Text = CODTIPOVEHICULO
                Dim tabla As DataTable
                Dim consulta As String = ""
                ' The LEFT JOIN still returns a row for a type without a modality, and ISNULL
                ' supplies 0 or '' defaults. The code comes back numeric from Validar_Tabla, so it
                ' is appended directly.
                consulta = "SELECT TV.CODMODALIDADTRANSPORTE AS CODMODALIDADTRANSPORTEVEHICULO, ISNULL(TV.DESTIPOVEHICULO, '') AS DESTIPOVEHICULO,
ISNULL(MT.NUMMODALIDADTRANSPORTE, 0) AS NUMMODALIDADTRANSPORTE, ISNULL(MT.DESMODALIDADTRANSPORTE, '') AS DESMODALIDADTRANSPORTE
FROM TIPOVEHICULO TV
LEFT JOIN MODALIDADTRANSPORTE MT ON TV.CODMODALIDADTRANSPORTE = MT.CODMODALIDADTRANSPORTE
WHERE TV.CODTIPOVEHICULO = " & CODTIPOVEHICULO

                tabla = sentFuncion.CargarDataTable(consulta)
                ' A nonzero Rows.Count converts to True, so the body runs only when the type row
                ' was found.
                If tabla.Rows.Count Then
                    ' If no modality is chosen yet, the type's modality is adopted. For example, a
                    ' type belonging to modality 2 fills the modality Tag with 2, plus its number
                    ' and description.
                    If txtModalidadTransporte.Tag = 0 Or txtModalidadTransporte.Text.Trim = "" Then
                        txtModalidadTransporte.Tag = tabla.Rows(0).Item("CODMODALIDADTRANSPORTEVEHICULO")
                        txtModalidadTransporte.Text = tabla.Rows(0).Item("NUMMODALIDADTRANSPORTE")
                        lblModalidadTransporte.Text = tabla.Rows(0).Item("DESMODALIDADTRANSPORTE")
                        lblTipoVehiculo.Text = tabla.Rows(0).Item("DESTIPOVEHICULO")
                    Else
                        ' If a different modality is already chosen, the type is rejected and
                        ' cleared. A matching modality leaves everything as it is.
                        If txtModalidadTransporte.Tag <> tabla.Rows(0).Item("CODMODALIDADTRANSPORTEVEHICULO") Then
                            txtTipoVehiculo.Tag = 0
                            txtTipoVehiculo.Text = ""
                            lblTipoVehiculo.Text = ""
                            Mensaje("El tipo de vehículo no correspondea la modalidad de transporte seleccionada")
                        Else

                        End If
                    End If
                End If
            End If
        Else
            txtTipoVehiculo.Tag = 0
            txtTipoVehiculo.Text = ""
            lblTipoVehiculo.Text = ""
        End If

    End Sub

    Private Sub txtMarca_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtMarca.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Enter keeps focus on txtMarca, the last field in the Enter chain.
            If KeyAscii = 13 Then
                txtMarca.Focus()
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub txtMarca_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtMarca.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtTipoVehiculo.Focus()
            ' Down wraps from the brand field back to TextBox1, and Up returns to the vehicle
            ' type.
            Case Keys.Down
                TextBox1.Focus()
        End Select

    End Sub

End Class
End Namespace

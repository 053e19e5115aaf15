' Maintains room rate records through a Windows form, together with each rate's per-day schedule
' lines and their prices. A rate holds a room type plus base, promotional and additional times.
' SentTarifaHabitacion supplies the rate list: VerificarDatos loads the codes into dtCodigo,
' navigation moves the BindingContext position over that table, and AsignarDataBinds copies the
' current row and its details into the controls before CargarGrilla refreshes the detail grid.
' Schedule lines come from SentTarifaHabitacionDetalle into dt and are shown in dGCotizacion using
' the layout from DGStyle; clicking a row copies it back into the editor, and
' GrabarDetTarifaHabitacion saves it. The caption of cmdGrabar doubles as the insert-or-modify
' mode, and the CargarDatos flag forces the code list to reload after any change. Window state and
' two color names are read from an XML file beside the assembly on load and written back on close.
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Reflection
Imports System.IO
Imports Funcion
Imports Stock.Principal

Namespace Stock
Partial Public Class TarifadeHabitaciones
    ''' <summary>
    ''' Data access for rate records; the code list, the per-code details, insert, modify and delete
    ''' all go through this object.
    ''' </summary>
    Private SentTarifaHabitacion As SentTarifaHabitacion.TarifaHabitacion = New SentTarifaHabitacion.TarifaHabitacion
    ''' <summary>
    ''' Data access for the schedule lines of a rate; CargarGrilla reads through it, and the detail
    ''' save and delete call it.
    ''' </summary>
    Private SentTarifaHabitacionDetalle As SentTarifaHabitacionDetalle.SentTarifaHabitacionDetalle = New SentTarifaHabitacionDetalle.SentTarifaHabitacionDetalle

    ''' <summary>
    ''' CargarDatos starts True so the first VerificarDatos loads the code list; every save, cancel
    ''' and delete sets it back to True so the next navigation reloads. color1 and color2 hold the
    ''' color names read in Configuraciones and written back in _Closing.
    ''' </summary>
    Dim CargarDatos As Boolean = True, color1 As String, color2 As String

    ''' <summary>
    ''' dtCodigo holds the rate codes the navigation buttons move over; dtDescripcion holds the
    ''' details of the code currently shown. Both are created in texto and replaced by fresh tables
    ''' on each load.
    ''' </summary>
    Dim dtCodigo, dtDescripcion As DataTable

    Dim condicion_guardar As Boolean

    ''' <summary>
    ''' The name matters: DGStyle builds its table style with MappingName "Resultado", and the
    ''' DataGrid applies a style only to a table of the same name, so the column layout appears only
    ''' when the table placed in dt carries that name.
    ''' </summary>
    Dim dt As New DataTable("Resultado")

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "EVENTOS"
    ''' <summary>
    ''' Rebuilds the grid's table style on every resize; any failure is swallowed, so resizing never
    ''' raises.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            DGStyle()
        Catch ex As Exception
        End Try
        Refresh()
    End Sub
    ''' <summary>
    ''' This reads ElriVo.xml from the folder of the running assembly, under configuration/Usuario.
    ''' Each "add" key equal to the form's Name holds "1" for maximized, and the keys Name &amp;
    ''' "Color1" and Name &amp; "Color2" hold color names. A missing file or section makes the load
    ''' throw.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim rutaacceso As String = asm.Location

        Dim dir As String = rutaacceso
        dir = Path.GetDirectoryName(rutaacceso)

        Dim Archivo As New FileInfo(dir & "\ElriVo.xml")
        Dim Documento_xml = New XmlDocument
        Documento_xml.Load(Archivo.FullName)
        Dim dato As XmlNode
        ' Each "add" node is compared against all three keys independently, so one pass picks up
        ' the window state and both colors in any order.
        For Each dato In Documento_xml("configuration")("Usuario")
            If dato.Name = "add" Then
                If dato.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Any value other than "1", including "0", leaves the form in the normal
                    ' state.
                    If dato.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If dato.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    color1 = dato.Attributes.GetNamedItem("value").Value.ToString
                    ' Color.FromName does not fail on an unknown name; it yields a color whose
                    ' ARGB value is 0.
                    TopLeftColor.Color = System.Drawing.Color.FromName(dato.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If dato.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    color2 = dato.Attributes.GetNamedItem("value").Value.ToString
                    BottomRightColor.Color = System.Drawing.Color.FromName(dato.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it walks the same "add" nodes, writes "1" or "0" for the maximized
    ''' state and the names held in color1 and color2, then saves the file in place. Only keys that
    ''' already exist are updated and none are added; a missing file or section makes closing throw.
    ''' </summary>
    Private Sub _Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim rutaacceso As String = asm.Location

        Dim dir As String = rutaacceso
        dir = Path.GetDirectoryName(rutaacceso)

        Dim Archivo As New FileInfo(dir & "\ElriVo.xml")
        Dim Documento_xml = New XmlDocument
        Documento_xml.Load(Archivo.FullName)
        Dim dato As XmlNode
        For Each dato In Documento_xml("configuration")("Usuario")
            If dato.Name = "add" Then
                If dato.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If WindowState = FormWindowState.Maximized Then
                        dato.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        dato.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If dato.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' Nothing in this form changes color1 or color2 after loading, so these writes
                    ' store the names read at load time.
                    dato.Attributes.GetNamedItem("value").Value = color1
                End If
                If dato.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    dato.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        Documento_xml.Save(Archivo.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in texto; character code 27 is Escape and closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 27 Then Close()
    End Sub
#End Region

#Region "METODOS"
    ''' <summary>
    ''' Browse state: new, modify, delete, search and navigation are on, and save and cancel are
    ''' off. DeshabilitarBotones sets the exact inverse for editing.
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

    End Sub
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
    End Sub
    ''' <summary>
    ''' Reloads the code list only when CargarDatos is set, then binds the current row and clears
    ''' the flag, so plain navigation reuses the same table. dtCodigo must already exist, because
    ''' its rows are cleared before the new table replaces it; texto creates it.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            ' A new table object gets its own BindingContext entry, so the position starts again
            ' at the first row.
            dtCodigo = SentTarifaHabitacion.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Blanks the header fields and the detail editor. The hour pickers get the time part of
    ''' Date.MinValue (00:00:00) and Date.MaxValue (23:59:59), so a new line defaults to the whole
    ''' day. The line number "0" makes the next detail save an insert.
    ''' </summary>
    Sub Limpiar()
        TextBox11.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label5.Text = ""
        TextBox5.Text = ""
        DateTimePicker1.Text = Date.MinValue.ToLongTimeString
        DateTimePicker2.Text = Date.MaxValue.ToLongTimeString
        TextBox8.Text = "0"
        TextBox8.Visible = False
        Label13.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        ' Unbinding leaves the grid empty until CargarGrilla fills it again.
        dGCotizacion.DataSource = Nothing
    End Sub
    ''' <summary>
    ''' Creates the two tables that VerificarDatos and AsignarDataBinds rely on, sets the captions
    ''' and tooltips, and attaches Salir to the form's KeyPress.
    ''' </summary>
    Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label1.Text = "Tiempo Base*"
        Label2.Text = "Tiempo Base Promocional"
        Label3.Text = "Tiempo Adicional*"
        Label4.Text = "Tipo de Habitación*"
        Label6.Text = "Día*"
        Label7.Text = "Hora Desde*"
        Label10.Text = "Hora Hasta*"
        Label12.Text = "Precio Dormida*"
        Label14.Text = "Precio Base*"
        Label15.Text = "Precio Adicional*"
        Label16.Text = "Precio Matinal"
        ' Grabar compares against this exact caption to decide that it is inserting, so the two
        ' strings must stay identical.
        cmdGrabar.Text = "&Grabar"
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
        dGCotizacion.CaptionText = "Rango de Comprobantes"
        AddHandler KeyPress, AddressOf Salir
    End Sub
#End Region

    ''' <summary>
    ''' Order matters: texto has to run before VerificarDatos, because it creates dtCodigo and
    ''' dtDescripcion, which the first load clears and fills. VerificarDatos runs last and shows the
    ''' first record.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
    End Sub
    ''' <summary>
    ''' Enters insert mode: the record fields are cleared and opened for typing, and focus goes to
    ''' the room type code. The caption of cmdGrabar stays "&amp;Grabar", so the save inserts. An
    ''' exception is reported through Mensaje.
    ''' </summary>
    Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            TextBox1.ReadOnly = False
            TextBox4.ReadOnly = False
            TextBox4.Focus()
        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!", WinPopup1)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode for the shown record. The room type box becomes read-only, and the changed
    ''' caption of cmdGrabar is what makes Grabar call Modificar instead of Insertar; Grabar and
    ''' Cancelar set it back. Exceptions are ignored.
    ''' </summary>
    Sub Modificar()

        Try

            TextBox4.ReadOnly = True
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TextBox1.Focus()
        Catch
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Checks the required header fields in this order: room type, base time, additional time,
    ''' promotional time. It stops at the first blank one with its message and moves focus there.
    ''' The caption of cmdGrabar then picks the action, and the room type travels as the key in
    ''' TextBox4.Tag, not as its text.
    ''' </summary>
    Sub Grabar()
        If TextBox4.Text.Trim = "" Then
            Mensaje("Debe cargar un codigo de tipo de habitación....", WinPopup1)
            TextBox4.Focus()
            Exit Sub
        End If
        If TextBox1.Text.Trim = "" Then
            Mensaje("Debe Ingresar el tiempo base....", WinPopup1)
            TextBox1.Focus()
            Exit Sub
        End If
        If TextBox3.Text.Trim = "" Then
            Mensaje("Debe Ingresar el tiempo adicional....", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If
        If TextBox2.Text.Trim = "" Then
            Mensaje("Debe Ingresar el tiempo promocional....", WinPopup1)
            TextBox2.Focus()
            Exit Sub
        End If
        If cmdGrabar.Text = "&Grabar" Then
            ' On a failed insert the fields are cleared, and execution continues into the
            ' browse-state reset below.
            If SentTarifaHabitacion.Insertar(TextBox1.Text, TextBox3.Text, TextBox2.Text, UsuCodigo, EmpCodigo, TextBox4.Tag(), SucCodigo) Then
                Mensaje("Registro guardado correctamente", WinPopup1)
            Else
                Mensaje("El registro no se ha guardado", WinPopup1)
                Limpiar()
            End If
        End If
        If cmdGrabar.Text = "&Grabar Mod." And cmdGrabar.Enabled = True Then
            ' A modify is keyed by the rate code in TextBox11 together with the room type key in
            ' the Tag.
            If SentTarifaHabitacion.Modificar(TextBox11.Text, TextBox4.Tag, TextBox1.Text, TextBox2.Text, TextBox3.Text, EmpCodigo, SucCodigo, UsuCodigo) Then
                Mensaje("Registro Modificado", WinPopup1)
            Else
                Mensaje("Registro No se Modifico", WinPopup1)

            End If
        End If
        ' Returns to browse state whatever the outcome; CargarDatos forces the next navigation to
        ' reload the list.
        TextBox1.ReadOnly = False
        TextBox4.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        ' After a modify only the caption is reset, and the fields keep the edited values. After
        ' an insert the list is reloaded and moved to its last row; with 5 rates the position
        ' becomes 4. The position is set before AsignarDataBinds because that method reads the
        ' code from the current row.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
        Else
            Limpiar()
            VerificarDatos()
            BindingContext(dtCodigo).Position = (BindingContext(dtCodigo).Count - 1)
            AsignarDataBinds()
        End If

    End Sub
    ''' <summary>
    ''' Leaves insert or edit mode without saving. In modify mode only the caption is restored, so
    ''' the typed values stay on screen. Otherwise the form is cleared and the list is reloaded into
    ''' a new table, which shows its first record.
    ''' </summary>
    Sub Cancelar()
        TextBox1.ReadOnly = False
        TextBox4.ReadOnly = False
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
    ''' <summary>
    ''' A rate cannot be deleted while the grid shows schedule lines for it; those lines must be
    ''' removed first. A blank base time means no record is loaded, and nothing happens. After a
    ''' confirmed delete the list is reloaded from scratch and the grid is refreshed.
    ''' </summary>
    Sub Eliminar()
        If dGCotizacion.VisibleRowCount > 0 Then
            Mensaje("Elimine primero el Detalle de Tarifa Habitación...", WinPopup1)
            Exit Sub
        Else

            If TextBox1.Text.Trim.Length <> 0 Then

                ' frmMensaje is shown modally and only a Yes result deletes; the dialog is
                ' disposed either way.
                Dim frm As New frmMensaje
                frm.lblMensaje.Text = "Esta seguro de eliminar la Tarifa de Habitación " & TextBox4.Text.Trim & "?"
                frm.ShowDialog()
                If frm.DialogResult = DialogResult.Yes Then
                    If SentTarifaHabitacion.Eliminar(TextBox11.Text, TextBox4.Tag(), TextBox1.Text, TextBox2.Text, TextBox3.Text, EmpCodigo, SucCodigo, UsuCodigo) Then
                        Limpiar()
                        CargarDatos = True
                        VerificarDatos()
                        Mensaje("Registro Eliminado...", WinPopup1)
                        CargarGrilla()
                    Else
                        Mensaje("Registro no fue Eliminado", WinPopup1)
                    End If
                End If
                frm.Dispose()
            End If
            cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each navigation helper makes sure the list is loaded, moves the binding position of dtCodigo
    ''' and copies the new current row into the controls. The currency manager keeps the position
    ''' between 0 and Count - 1, so Anterior on the first record or Siguiente on the last stays put.
    ''' </summary>
    Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()

    End Sub
    Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()

    End Sub
    Sub Siguiente()
        VerificarDatos()
        BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()

    End Sub
    Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = (BindingContext(dtCodigo).Count - 1)
        AsignarDataBinds()

    End Sub
    ''' <summary>
    ''' Opens the shared lookup over rates joined to room types. A zero Campo_clave_tablas is taken
    ''' as no selection. Otherwise Campo_numero_tablas goes to TextBox11 and Campo_clave_tablas goes
    ''' to TextBox4.Tag, and the details are then loaded for that code.
    ''' </summary>
    Sub Buscar()
        MdBuscador.Buscar_Tabla("TARIFAHABITACION TAH INNER JOIN TIPOHABITACION TH  ON TH.CODTIPOHABITACION = TAH.CODTIPOHABITACION", "TH.DESTIPOHABITACION", "TH.CODTIPOHABITACION", "RTRIM(TAH.CODTARIFAHABITACION)", "Tarifa de Habitaciones", "TAH.CODEMPRESA =", "", "", "RTRIM(TAH.TIEMPOBASE)", "Tiempo Base", "TAH.TIEMPOADICIONAL", "Tiempo Adicional", "", "", "", "", "")
        If Not MdBuscador.Campo_clave_tablas = 0 Then
            TextBox11.Text = MdBuscador.Campo_numero_tablas
            TextBox4.Tag = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas, MdBuscador.Campo_numero_tablas)
        End If
    End Sub
    ''' <summary>
    ''' Copies the current row of dtCodigo into the form. TextBox11 receives the rate code and
    ''' TextBox4.Tag the room type key. Then the details for that code are fetched into a new
    ''' dtDescripcion, whose first row fills the times, the room type number and Label5. The code
    ''' binding must exist before DsRecorrerDescripcion runs, since that call reads TextBox11.Text.
    ''' </summary>
    Private Sub AsignarDataBinds()
        TextBox11.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()
        TextBox11.DataBindings.Add(New Binding("Text", dtCodigo, "CODTARIFAHABITACION"))
        TextBox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODTIPOHABITACION"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTarifaHabitacion.DsRecorrerDescripcion(TextBox11.Text(), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "TIEMPOBASE"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "TIEMPOBASEPROMOCIONAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "TIEMPOADICIONAL"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOHABITACION"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOHABITACION"))
        ' Bindings are removed right after being added, so the controls keep the copied values and
        ' later typing does not write back into either table.
        TextBox11.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()

        ' Finishes by showing this rate's schedule lines and blanking the detail editor.
        CargarGrilla()
        LimpiarDetPc()
    End Sub
    ''' <summary>
    ''' Variant of AsignarDataBinds used after a search. Buscar has already set TextBox11 and the
    ''' Tag, so no code binding is made; the details are fetched for TextBox11, and the room type
    ''' key passed as sucursal is put back into the Tag. Unlike AsignarDataBinds, it leaves the
    ''' detail editor as it was.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal sucursal As Long, ByVal ip As String)
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()
        dtDescripcion.Rows.Clear()
        dtDescripcion = SentTarifaHabitacion.DsRecorrerDescripcion(TextBox11.Text(), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "TIEMPOBASE"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "TIEMPOBASEPROMOCIONAL"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "TIEMPOADICIONAL"))
        TextBox4.Tag = sucursal
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMTIPOHABITACION"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "DESTIPOHABITACION"))
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        CargarGrilla()
    End Sub
#Region "VALIDACIONES DE CONTROLES"
    ''' <summary>
    ''' Any character not found in StringCadena is dropped by marking the event handled. The filter
    ''' runs first, so Enter moves on to TextBox2 only if the carriage return is one of
    ''' StringCadena's characters. The same pattern repeats below, with Enter following TextBox4,
    ''' TextBox1, TextBox2, TextBox3.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            TextBox2.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            TextBox3.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            ' Enter in the last header field goes to save while editing, and to cmdNuevo while
            ' browsing.
            If cmdGrabar.Enabled Then
                cmdGrabar.Focus()
            Else
                cmdNuevo.Focus()
            End If
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            TextBox1.Focus()
        End If
        ' An asterisk (code 42) opens the room type lookup instead of being typed. A non-zero key
        ' fills the Tag with the key, the text with the number and Label5 with the description.
        ' Like Enter, it has to pass the StringCadena filter first.
        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("TIPOHABITACION", "DESTIPOHABITACION", "CODTIPOHABITACION", "NUMTIPOHABITACION", "Tipo de Habitación", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox4.Tag = MdBuscador.Campo_clave_tablas
                TextBox4.Text = MdBuscador.Campo_numero_tablas
                Label5.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True


    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            DateTimePicker1.Focus()
        End If
        ' The same lookup for the day of a schedule line. It stores the day key in TextBox5.Tag,
        ' which the detail save and delete send.
        If keyascii = 42 Then
            MdBuscador.Buscar_Tabla("DIAS", "DESDIA", "CODDIA", "NUMDIA", "Día", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox5.Tag = MdBuscador.Campo_clave_tablas
                TextBox5.Text = MdBuscador.Campo_numero_tablas
                Label13.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If keyascii = 0 Then e.Handled = True


    End Sub
    ''' <summary>
    ''' Digit filter: besides 0 to 9, only backspace, carriage return and asterisk get through, and
    ''' every other character is marked handled.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Dim numeros As String
        numeros = "0123456789" & vbBack & vbCr & "*"
        If InStr(numeros, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        End If
        If Keyascii = 13 Then
        End If

        If Keyascii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Same digit filter, with Enter moving to TxtMoneda3.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        Dim numeros As String
        numeros = "0123456789" & vbBack & vbCr & "*"
        If InStr(numeros, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        End If
        If Keyascii = 13 Then
            TxtMoneda3.Focus()
        End If

        If Keyascii = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' This handler has no character filter, so any key reaches the line number box, and Enter goes
    ''' to the detail save button.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 13 Then
            cmdGrabarCoti.Focus()
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Arrow keys move between the header fields: Up from TextBox4 wraps to TextBox3, and Down from
    ''' TextBox3 goes to cmdNuevo.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus()
            Case Keys.Down : TextBox2.Focus()
        End Select

    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus()
            Case Keys.Down : TextBox3.Focus()
        End Select

    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus()
            Case Keys.Down : cmdNuevo.Focus()
        End Select

    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus()
            Case Keys.Down : TextBox1.Focus()
        End Select

    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            ' Up from the day box goes to TextBox8; Down has no target.
            Case Keys.Up : TextBox8.Focus()
            Case Keys.Down
        End Select

    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up : TextBox5.Focus()
            Case Keys.Down
        End Select

    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down : TxtMoneda2.Focus()
        End Select

    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down : cmdGrabarCoti.Focus()
        End Select

    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        ' Checks the typed room type against TIPOHABITACION through
        ' funcion.validacion_codigo_tabla_dependiente, passing cmdGrabar, the box, Label5, the
        ' key, table, description and number columns, and the company; the returned text is handed
        ' to Mensaje.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, TextBox4, Label5, "CODTIPOHABITACION", "TIPOHABITACION", "DESTIPOHABITACION", "NUMTIPOHABITACION", EmpCodigo), Nothing)


    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' The day check uses the same helper but receives a new enabled Button instead of a form
        ' button, disposed after the call. Whatever the helper does with that argument therefore
        ' reaches no button on the form.
        Dim boton As New Button
        boton.Enabled = True
        Mensaje(funcion.validacion_codigo_tabla_dependiente(boton, TextBox5, Label13, "CODDIA", "DIAS", "DESDIA", "NUMDIA", EmpCodigo), Nothing)
        boton.Dispose()


    End Sub
#End Region
    ''' <summary>
    ''' Reloads the schedule lines for the code in TextBox11 every time, but shows them only when
    ''' the grid is visible and a base time is loaded. With rows, the style is rebuilt, the table is
    ''' bound and the current cell moves to the last line; with 4 lines, row 3 is selected. With
    ''' none, the styles and data source are removed. Focus ends on cmdNuevo either way.
    ''' </summary>
    Private Sub CargarGrilla()
        dt = SentTarifaHabitacionDetalle.CargarDetTarifaHabitacion(EmpCodigo, TextBox11.Text, SucCodigo)

        If dGCotizacion.Visible = True And TextBox1.Text <> "" Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGCotizacion.DataSource = dt

                Dim po As Integer
                po = dt.Rows.Count - 1

                Dim cell As DataGridCell
                cell = New DataGridCell(po, 0)
                dGCotizacion.CurrentCell = cell
            Else
                dGCotizacion.TableStyles.Clear()
                dGCotizacion.DataSource = Nothing
            End If
        End If
        cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Only makes the grid visible and never hides it. CargarGrilla does not run here, so the lines
    ''' appear on the next navigation or save.
    ''' </summary>
    Sub Grilla()
        If dGCotizacion.Visible = True Then
        Else
            dGCotizacion.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Column order is relied on by dGCotizacion_MouseUp, which reads cells by index: 0 NUMDIA, 1
    ''' DESDIA, 2 HORADESDE, 3 HORAHASTA, 4 PRECIOBASE, 5 PRECIOADICIONAL, 6 CodDia, 7
    ''' PRECIODORMIDA, 8 PRECIOMATINAL, 9 LINEA. Adding or moving a column shifts all those reads.
    ''' </summary>
    Private Sub DGStyle()
        Dim TableEstilo As New DataGridTableStyle
        TableEstilo.MappingName = "Resultado"
        TableEstilo.AlternatingBackColor = Color.LightGray

        'Columna Numero de dia
        Dim chkEstilo As New DataGridTextBoxColumn
        chkEstilo.MappingName = "NUMDIA"
        chkEstilo.HeaderText = "Código"
        chkEstilo.Width = 50
        TableEstilo.GridColumnStyles.Add(chkEstilo)

        'Columna dia
        chkEstilo = New DataGridTextBoxColumn
        chkEstilo.MappingName = "DESDIA"
        chkEstilo.HeaderText = "Día"
        chkEstilo.Width = 100
        TableEstilo.GridColumnStyles.Add(chkEstilo)

        'Columna Hora Desde
        chkEstilo = New DataGridTextBoxColumn
        chkEstilo.MappingName = "HORADESDE"
        chkEstilo.HeaderText = "Hora Desde"
        chkEstilo.Width = 100
        TableEstilo.GridColumnStyles.Add(chkEstilo)

        'Columna Hora Hasta
        chkEstilo = New DataGridTextBoxColumn
        chkEstilo.MappingName = "HORAHASTA"
        chkEstilo.HeaderText = "Hora Hasta"
        chkEstilo.Width = 100
        TableEstilo.GridColumnStyles.Add(chkEstilo)

        'Columna Precio Base
        chkEstilo = New DataGridTextBoxColumn
        chkEstilo.MappingName = "PRECIOBASE"
        chkEstilo.HeaderText = "Precio Base"
        chkEstilo.Width = 100
        TableEstilo.GridColumnStyles.Add(chkEstilo)

        'Columna Precio Adicional
        chkEstilo = New DataGridTextBoxColumn
        chkEstilo.MappingName = "PRECIOADICIONAL"
        chkEstilo.HeaderText = "Precio Adicional"
        chkEstilo.Width = 100
        TableEstilo.GridColumnStyles.Add(chkEstilo)

        'columna para coddia (invisible)
        chkEstilo = New DataGridTextBoxColumn
        chkEstilo.MappingName = "CodDia"
        chkEstilo.HeaderText = ""
        ' Zero width hides the day key from view while MouseUp can still read it at index 6.
        chkEstilo.Width = 0
        TableEstilo.GridColumnStyles.Add(chkEstilo)

        'Columna precio dormida 
        chkEstilo = New DataGridTextBoxColumn
        chkEstilo.MappingName = "PRECIODORMIDA"
        chkEstilo.HeaderText = "Precio Dormida"
        chkEstilo.Width = 100
        TableEstilo.GridColumnStyles.Add(chkEstilo)

        'Columna precio matinal 
        chkEstilo = New DataGridTextBoxColumn
        chkEstilo.MappingName = "PRECIOMATINAL"
        chkEstilo.HeaderText = "Precio Matinal"
        chkEstilo.Width = 100
        TableEstilo.GridColumnStyles.Add(chkEstilo)

        'Columna numero de linea (Invisible)
        chkEstilo = New DataGridTextBoxColumn
        chkEstilo.MappingName = "LINEA"
        chkEstilo.HeaderText = ""
        chkEstilo.Width = 0
        TableEstilo.GridColumnStyles.Add(chkEstilo)



        TableEstilo.SelectionBackColor = Color.PaleGreen
        dGCotizacion.TableStyles.Clear()
        dGCotizacion.TableStyles.Add(TableEstilo)
        ' The grid is display-only; lines are edited in the controls below and saved through
        ' GrabarDetTarifaHabitacion.
        dGCotizacion.ReadOnly = True

    End Sub
    ''' <summary>
    ''' Copies the clicked line into the detail editor. The hours go to the pickers, and PRECIOBASE,
    ''' PRECIOADICIONAL, PRECIODORMIDA and PRECIOMATINAL go to TxtMoneda3, 2, 4 and 1. The day key
    ''' goes to TextBox5.Tag, with its name looked up again. LINEA goes to TextBox8, which turns the
    ''' next detail save into a modify of that line. Any exception, such as a click outside the
    ''' rows, is swallowed.
    ''' </summary>
    Private Sub dGCotizacion_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGCotizacion.MouseUp
        Try
            Dim dgDataGrid As DataGrid = CType(sender, DataGrid)
            Dim dGh As DataGrid.HitTestInfo
            dGh = dgDataGrid.HitTest(e.X, e.Y) ' Hit test para conocer en donde hizo click
            TextBox5.Text = dGCotizacion.Item(dGh.Row, 0)
            DateTimePicker1.Text = dGCotizacion.Item(dGh.Row, 2)
            DateTimePicker2.Text = dGCotizacion.Item(dGh.Row, 3)
            TxtMoneda3.Text = dGCotizacion.Item(dGh.Row, 4)
            TxtMoneda2.Text = dGCotizacion.Item(dGh.Row, 5)
            TxtMoneda4.Text = dGCotizacion.Item(dGh.Row, 7)
            TxtMoneda1.Text = dGCotizacion.Item(dGh.Row, 8)
            TextBox5.Tag = dGCotizacion.Item(dGh.Row, 6)
            Label13.Text = funcion.Descripcion_Tabla("DESDIA", "DIAS", "CODDIA", TextBox5.Tag, EmpCodigo)
            TextBox8.Text = dGCotizacion.Item(dGh.Row, 9).ToString()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)
            TxtMoneda3.TextoSQL(TxtMoneda3.Text)
            TxtMoneda4.TextoSQL(TxtMoneda4.Text)
            dGCotizacion.Select(dGh.Row)
            cmdSiguiente.Enabled = True
            TextBox5.Focus()
        Catch
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Saves the schedule line in the editor; a blank day stops it. The hours are sent as long time
    ''' strings from the pickers, and the prices as TxtMonedaBase values in the order PRECIOBASE,
    ''' PRECIOADICIONAL, PRECIODORMIDA, PRECIOMATINAL. On success the grid is reloaded and the
    ''' editor is cleared for the next line.
    ''' </summary>
    Sub GrabarDetTarifaHabitacion()

        If TextBox5.Text.Trim = "" Then
            Mensaje("No se ha cargado un Día válido", WinPopup1)
            TextBox5.Focus()
            Exit Sub
        End If

        Dim linea As Long
        ' Val gives 0 for "0", blank or non-numeric text, which inserts a new line. Any other
        ' value modifies that line; clicking a grid row with LINEA 3 leads to Modificar with 3.
        linea = Val(TextBox8.Text)
        ' For a Long, Nothing equals 0, so both tests check the same value.
        If linea = Nothing Or linea = 0 Then

            If SentTarifaHabitacionDetalle.Insertar(EmpCodigo, SucCodigo, TextBox11.Text, TextBox5.Tag, DateTimePicker1.Value.ToLongTimeString, DateTimePicker2.Value.ToLongTimeString, TxtMoneda3.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, UsuCodigo, TxtMoneda4.TxtMonedaBase, TxtMoneda1.TxtMonedaBase) Then
                Mensaje("Horario guardado correctamente", WinPopup1)
                CargarGrilla()
                NuevoDetPc()
            Else
                Mensaje("Ha ocurrido un error al guardar el horario", WinPopup1)
            End If
        Else
            If SentTarifaHabitacionDetalle.Modificar(EmpCodigo, SucCodigo, TextBox11.Text, TextBox5.Tag, linea, DateTimePicker1.Value.ToLongTimeString, DateTimePicker2.Value.ToLongTimeString, TxtMoneda3.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, UsuCodigo, TxtMoneda4.TxtMonedaBase, TxtMoneda1.TxtMonedaBase) Then
                Mensaje("Horario modificado correctamente", WinPopup1)
                CargarGrilla()
                NuevoDetPc()
            Else
                Mensaje("No se pudo modificar el horario", WinPopup1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears only the detail editor. TextBox8 returns to "0" so the next save inserts, and the
    ''' pickers span 00:00:00 to 23:59:59.
    ''' </summary>
    Sub LimpiarDetPc()
        TextBox5.Text = ""
        DateTimePicker1.Text = Date.MinValue.ToLongTimeString
        DateTimePicker2.Text = Date.MaxValue.ToLongTimeString
        TextBox8.Text = "0"
        Label13.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda1.Text = ""
    End Sub
    ''' <summary>
    ''' Does nothing until a room type is shown in TextBox4, so a line cannot be started without a
    ''' rate on screen.
    ''' </summary>
    Public Sub NuevoDetPc()
        If TextBox4.Text = "" Then
            Exit Sub
        End If
        LimpiarDetPc()
        TextBox5.Focus()
    End Sub
    ''' <summary>
    ''' Deletes the line shown in the editor after a confirmation that names the day from Label13.
    ''' The call sends the rate code, the day key, the hours, prices and the line number from
    ''' TextBox8. On success the grid is reloaded and the editor is cleared.
    ''' </summary>
    Sub EliminarDetTarifahabitacion()
        If TextBox5.Text = "" Then
            Exit Sub
        End If

        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea eliminar la tarifa de habitación del día " & Label13.Text & " ?"
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.Yes Then
            If TextBox5.Text = "" Then
                Mensaje("No ha elegido una tarifa de habitación a eliminar", WinPopup1)
                Exit Sub
            End If
            If SentTarifaHabitacionDetalle.Eliminar(UsuCodigo, EmpCodigo, SucCodigo, TextBox11.Text, TextBox5.Tag, DateTimePicker1.Value.ToLongTimeString, DateTimePicker2.Value.ToLongTimeString, TxtMoneda3.TxtMonedaBase, TxtMoneda2.TxtMonedaBase, TxtMoneda4.TxtMonedaBase, Val(TextBox8.Text)) Then
                Mensaje("La tarifa de habitación se ha eliminado", WinPopup1)
                CargarGrilla()
                LimpiarDetPc()
            Else
                Mensaje("Ha ocurrido un problema al eliminar la tarifa de habitación", WinPopup1)
            End If
        End If
        frm.Dispose()
    End Sub
    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub
    Private Sub cmdNuevoCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        NuevoDetPc()
    End Sub
    ''' <summary>
    ''' After a save attempt focus returns to the day box, ready for the next line.
    ''' </summary>
    Private Sub cmdGrabarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click
        GrabarDetTarifaHabitacion()
        TextBox5.Focus()
    End Sub
    Private Sub cmdEliminarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click
        EliminarDetTarifahabitacion()
    End Sub
#Region "ALTA RAPIDA DEL RANGO DE COMPROBANTE"

    ''' <summary>
    ''' Checks a last-used number against a from/to range. It returns "0" when the number passes,
    ''' and also when any of the three boxes is blank or not numeric, since no check is made then.
    ''' Otherwise it returns the first failing message and clears and focuses the last-number box.
    ''' With from 100 and to 200: 50 fails as below from, 200 fails as equal to to, 250 fails as
    ''' above to, and 150 returns "0".
    ''' </summary>
    Function validacion_numerorecibo(ByRef textbox_desde As System.Windows.Forms.Control, ByRef textbox_hasta As System.Windows.Forms.Control, ByRef textbox_ultimonumero As System.Windows.Forms.Control) As String
        validacion_numerorecibo = "0"

        If textbox_desde.Text.Trim.Length <> 0 And textbox_hasta.Text.Trim.Length <> 0 _
        And textbox_ultimonumero.Text.Trim.Length <> 0 Then
            If IsNumeric(textbox_desde.Text) = True And IsNumeric(textbox_hasta.Text) = True _
       And IsNumeric(textbox_ultimonumero.Text) = True Then
                If Val(textbox_ultimonumero.Text.Trim) < Val(textbox_desde.Text.Trim) Then
                    validacion_numerorecibo = "El ultimo número no puede ser menor que el [DESDE]. Favor Verifique...."
                    textbox_ultimonumero.Text = ""
                    textbox_ultimonumero.Focus()
                    Exit Function
                End If
                ' Equality with the upper bound is tested before greater-than, so 200 against 200
                ' gets the equality message.
                If Val(textbox_hasta.Text.Trim) = Val(textbox_ultimonumero.Text.Trim) Then
                    validacion_numerorecibo = "El Ultimo número no puede ser igual a [HASTA]. Favor Verifique...."
                    textbox_ultimonumero.Text = ""
                    textbox_ultimonumero.Focus()
                    Exit Function
                End If
                If Val(textbox_hasta.Text.Trim) < Val(textbox_ultimonumero.Text.Trim) Then
                    validacion_numerorecibo = "El Último número no puede ser mayor que el [HASTA]"
                    textbox_ultimonumero.Text = ""
                    textbox_ultimonumero.Focus()
                    Exit Function
                End If
            End If

        End If

    End Function
#End Region
    ''' <summary>
    ''' The toolbar click handlers only forward to the matching method.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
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
    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged

    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub
    Private Sub DateTimePicker2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateTimePicker2.ValueChanged

    End Sub
    ''' <summary>
    ''' The hour pickers and price boxes use the same StringCadena filter, with Enter chaining
    ''' DateTimePicker1, DateTimePicker2, TxtMoneda3, TxtMoneda2, TxtMoneda4, TxtMoneda1.
    ''' </summary>
    Private Sub DateTimePicker1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            DateTimePicker2.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub
    Private Sub DateTimePicker2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            TxtMoneda3.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub
    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            TxtMoneda2.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda4.TextChanged

    End Sub
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            TxtMoneda4.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub
    Private Sub TxtMoneda4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda4.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            TxtMoneda1.Focus()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub dGCotizacion_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGCotizacion.Navigate

    End Sub
    ''' <summary>
    ''' Enter in the last price box saves the line directly, ending the detail entry chain; it still
    ''' has to pass the StringCadena filter first.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(keyascii)) = 0 Then
            keyascii = 0
        End If
        If keyascii = 13 Then
            GrabarDetTarifaHabitacion()
        End If
        If keyascii = 0 Then e.Handled = True
    End Sub
End Class
End Namespace

' A Windows Forms screen that edits the configuration record stored for EmpCodigo: request and
' retry counts, synchronous and asynchronous addresses, RUC, KUDE and CDC addresses, mail
' settings, a send type and an online flag. All reads and writes go through a sentConfigDE object.
' On load it sets up captions and tables, restores the window state and gradient colours from
' ElriVo.xml, then copies the stored values into the text boxes by binding them to DataTables
' briefly and unbinding again. Nuevo and Modificar put the form into edit mode, Grabar picks
' insert or update from the save button's caption, and Grabar and Cancelar return to browse mode
' and reload through the CargarDatos flag. Five panels split the fields into groups, and Enter
' walks through the fields, switching panels as it goes.
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports MetroFramework
Imports MetroFramework.Components
Imports MetroFramework.Forms

Namespace Stock
Partial Public Class ConfiguracionDE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Data-access object behind every database call on this form. DtRecorrerCodigo(EmpCodigo)
    ''' returns the table holding CODIGO, DtRecorrerDescripcion returns that record's columns, and
    ''' Insertar and Modificar report success as a Boolean.
    ''' </summary>
    Dim sentConfigDE As New sentConfigDE.ConfiguracionDE
    ''' <summary>
    ''' Guard for VerificarDatos. It is True on open, so the first call queries the database, and
    ''' each load sets it to False so later calls do nothing. Grabar and Cancelar set it back to
    ''' True so the next call queries again.
    ''' </summary>
    Dim CargarDatos As Boolean = True

    ''Datatables
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Holds the columns of the record whose CODIGO is current in dtCodigo. AsignarDataBinds
    ''' replaces it on every call and reads it only through short-lived bindings.
    ''' </summary>
    Dim dtDescripcion As DataTable

    ''Colores del fondo del formulario
    Dim Color1, Color2 As String

    ''' <summary>
    ''' Color1 and Color2 are filled only here and are written back to ElriVo.xml in _Closing. The
    ''' colour is kept by its Name, which Configuraciones reads back with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' MyBase.OnPaintBackground is not called, so this gradient is the only background drawn.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bgBrush As Drawing.Brush = Nothing
        ' LinearGradientBrush throws ArgumentException for a rectangle with zero width or height,
        ' as when a minimised window has a 0 x 0 client area. The empty Catch then skips painting,
        ' and Finally still disposes a brush if one was created.
        Try
            bgBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bgBrush, Me.ClientRectangle)
        Catch
        Finally
            If bgBrush IsNot Nothing Then bgBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is computed over the full client rectangle, so any size change alters every
    ''' pixel. Refresh repaints all of it, not only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the maximised state and background colours from ElriVo.xml, which sits next to the
    ''' executing assembly. Load throws if the file is missing or lacks a configuration/Usuario
    ''' element.
    ''' </summary>
    Private Sub Configuraciones()

        Dim Assembly1 As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim s1 As String = Assembly1.Location
        Dim s2 As String = s1
        s2 = System.IO.Path.GetDirectoryName(s1)

        ' The file is looked up in the folder of the executing assembly, not the current
        ' directory: for an assembly in folder D the path is D\ElriVo.xml.
        Dim BuscarArchivo As New FileInfo(s2 & "\ElriVo.xml")
        Dim BuscarArchivoXML As XmlDocument = New XmlDocument
        BuscarArchivoXML.Load(BuscarArchivo.FullName)
        For Each Buscar As XmlNode In BuscarArchivoXML("configuration")("Usuario")
            ' Only add elements are examined, so comments and other nodes under Usuario are
            ' skipped. Each add element needs both key and value attributes, because GetNamedItem
            ' returns Nothing for a missing one and reading .Value from it then throws.
            If (Buscar.Name = "add") Then
                ' Three keys are recognised, all built from the form's Name: the bare Name holds
                ' the window state, and Name followed by Color1 or Color2 holds the colours. A
                ' value of 1 maximises the form, and any other value, such as 0, gives a normal
                ' window.
                If (Buscar.Attributes.GetNamedItem("key").Value = Me.Name.ToString()) Then
                    If (Buscar.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Color.FromName resolves known colour names such as Red. ColorChanged stores the
                ' Color's Name, so named colours round-trip between the two methods.
                If (Buscar.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1") Then TopLeftColor.Color = Color.FromName(Buscar.Attributes.GetNamedItem("value").Value.ToString)
                If (Buscar.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2") Then BottomRightColor.Color = Color.FromName(Buscar.Attributes.GetNamedItem("value").Value.ToString)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the window state and colours back into ElriVo.xml when the form closes. Only
    ''' existing add entries with matching keys are updated; missing keys are never created. The
    ''' whole document is saved over the file.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Walks the same nodes with the same key rules as Configuraciones, so the two methods must
        ' be changed together if the keys or the file layout change.
        Dim Assembly1 As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim s1 As String = Assembly1.Location
        Dim s2 As String = s1
        s2 = System.IO.Path.GetDirectoryName(s1)

        Dim BuscarArchivo As New FileInfo(s2 & "\ElriVo.xml")
        Dim BuscarArchivoXML As XmlDocument = New XmlDocument
        BuscarArchivoXML.Load(BuscarArchivo.FullName)
        For Each Buscar As XmlNode In BuscarArchivoXML("configuration")("Usuario")
            If (Buscar.Name = "add") Then
                If (Buscar.Attributes.GetNamedItem("key").Value = Me.Name.ToString()) Then
                    ' Only Maximized is stored as 1. Normal and Minimized both store 0, so a form
                    ' closed while minimised reopens at normal size.
                    If (Me.WindowState = FormWindowState.Maximized) Then
                        Buscar.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Buscar.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (Buscar.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color1") Then Buscar.Attributes.GetNamedItem("value").Value = Color1
                If (Buscar.Attributes.GetNamedItem("key").Value = Me.Name.ToString() & "Color2") Then Buscar.Attributes.GetNamedItem("value").Value = Color2
            End If
        Next
        ' The file on disk is not touched before this call, so an exception earlier in the loop
        ' leaves it as it was.
        BuscarArchivoXML.Save(BuscarArchivo.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto rather than through Handles. Keys.Escape has the
    ''' value 27, the same as the Escape character code, so comparing the character code with it
    ''' matches Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Select Case KeyAscii
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Order matters here. Texto creates dtCodigo, and VerificarDatos calls dtCodigo.Rows.Clear, so
    ''' VerificarDatos cannot run first. HabilitarBotones must also come before VerificarDatos,
    ''' otherwise it would switch Nuevo back on after VerificarDatos disabled it for an existing
    ''' record.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        cmdNuevo.Focus()
    End Sub

    ''' <summary>
    ''' Browse mode: new, modify and delete are offered, while save and cancel are not.
    ''' DeshabilitarBotones sets the exact opposite.
    ''' </summary>
    Sub HabilitarBotones()

        cmdNuevo.Enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True

    End Sub

    ''' <summary>
    ''' Edit mode, entered from Nuevo and Modificar. Only Grabar and Cancelar are available until
    ''' one of them calls HabilitarBotones.
    ''' </summary>
    Sub DeshabilitarBotones()

        cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False

    End Sub

    ''' <summary>
    ''' Loads only when CargarDatos allows it. If DtRecorrerCodigo returns at least one row, Nuevo
    ''' is switched off, so the form does not offer to insert a second record for the company. With
    ''' zero rows, Nuevo stays as HabilitarBotones left it.
    ''' </summary>
    Sub VerificarDatos()

        If CargarDatos Then
            dtCodigo.Rows.Clear()

            dtCodigo = sentConfigDE.DtRecorrerCodigo(EmpCodigo)

            If dtCodigo.Rows.Count > 0 Then
                cmdNuevo.Enabled = False
            End If

            ' Runs whether or not a row was found, so an empty result still passes through
            ' AsignarDataBinds.
            AsignarDataBinds()
            CargarDatos = False
        End If

    End Sub

    ''' <summary>
    ''' Blanks every text field this form saves, plus TextBox1, and returns to the first panel. The
    ''' radio buttons and CheckBox1 keep their state, so a new entry starts with the send type and
    ''' online setting last shown.
    ''' </summary>
    Sub Limpiar()

        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TextBox30.Text = ""
        TextBox31.Text = ""
        TextBox32.Text = ""
        TextBox33.Text = ""
        TextBox34.Text = ""
        TextBox35.Text = ""
        TextBox36.Text = ""
        TextBox37.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox38.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""

        ' Any change here raises Panel_VisibleChanged, which makes the cmdAsincronico caption bold
        ' to match.
        Panel1.Visible = True
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False

    End Sub

    ''' <summary>
    ''' Besides setting captions, this creates the two DataTables that VerificarDatos and
    ''' AsignarDataBinds depend on and attaches Salir. It is called once, from _Load.
    ''' </summary>
    Sub Texto()

        ' Both tables start empty. VerificarDatos replaces dtCodigo with the query result, and
        ' AsignarDataBinds replaces dtDescripcion.
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

        Label1.Text = "Cantidad de Peticiones"
        Label2.Text = "Cantidad de Reintentos"

        Label61.Text = "Direccion de Peticion Venta"
        Label62.Text = "Direccion de Respuesta Venta"
        Label63.Text = "Direccion de Peticion Nota de Credito"
        Label64.Text = "Direccion de Respuesta Nota de Credito"
        Label65.Text = "Direccion de Peticion Nota de Debito"
        Label66.Text = "Direccion de Respuesta Nota de Debito"
        Label67.Text = "Direccion de Peticion Remision"
        Label68.Text = "Direccion de Respuesta Remision"

        Label3.Text = "Direccion de Peticion Venta"
        Label4.Text = "Direccion de Peticion Nota de Credito"
        Label5.Text = "Direccion de Peticion Nota de Debito"
        Label6.Text = "Direccion de Peticion Remision"

        Label19.Text = "Direccion RUC"
        Label20.Text = "Direccion KUDE"
        Label21.Text = "Direccion CDC"

        Label25.Text = "Puerto"
        Label26.Text = "Host"
        Label27.Text = "Direccion Correo"
        Label29.Text = "Contraseña"

        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        cmdNuevo.Text = "&Nuevo"
        cmdModificar.Text = "&Modificar"
        ' The save caption doubles as the mode flag. Grabar treats exactly "&Grabar" as an insert
        ' and anything else as an update, and Grabar and Cancelar compare against "&Grabar Mod.",
        ' which Modificar sets. Changing either caption means changing those comparisons too.
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        cmdEliminar.Text = "&Eliminar"

        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdModificar, "Modifica un registro")
        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")

        ' Texto runs once per form load, so Salir is attached once.
        AddHandler KeyPress, AddressOf Salir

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

    End Sub

    ''' <summary>
    ''' Starts an insert by switching to edit mode and blanking the fields. cmdGrabar keeps the
    ''' caption "&amp;Grabar", so Grabar will call Insertar. Any exception is reported through
    ''' Mensaje, and the buttons stay in whatever state they had reached.
    ''' </summary>
    Sub Nuevo()

        Try

            DeshabilitarBotones()
            Limpiar()
            TxtMoneda1.Focus()

        Catch ex As Exception
            Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Starts an update without clearing the fields, so the loaded values remain for editing. The
    ''' changed caption later sends Grabar down the Modificar branch and tells Grabar and Cancelar
    ''' that an update was in progress.
    ''' </summary>
    Sub Modificar()

        Try

            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            TxtMoneda1.Focus()

        Catch
            Mensaje("Ha ocurrido un error grave!!")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Saves the on-screen values. Only on success does it return to browse mode and reload; on
    ''' failure it shows a message and exits, leaving edit mode and the entered values in place so
    ''' the user can retry.
    ''' </summary>
    Sub Grabar()
        Dim Respuesta As Boolean
        Dim TipoEnvio As Integer
        Dim EnLinea As Integer
        ' RadioButton2 gives TipoEnvio 1 and RadioButton1 gives 0, and with neither checked the
        ' Integer default of 0 is sent. CheckBox1 gives EnLinea 1 or 0. These are the reverse of
        ' how AsignarDataBinds sets these controls from TIPOENVIO and ENLINEA.
        If RadioButton2.Checked Then TipoEnvio = 1
        If RadioButton1.Checked Then TipoEnvio = 0

        If CheckBox1.Checked Then EnLinea = 1 Else EnLinea = 0

        ' Both calls pass the field values in the same order. Insertar takes UsuCodigo and
        ' EmpCodigo after the mail fields, while Modificar takes the record's CODIGO from
        ' TxtMoneda1.Tag first, followed by UsuCodigo and EmpCodigo.
        If cmdGrabar.Text = "&Grabar" Then

            ' TextBox1 is not sent, so the stored send type comes only from TipoEnvio. TextBox2
            ' supplies the URL.
            Respuesta = sentConfigDE.Insertar(TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase,
                                              TextBox30.Text, TextBox31.Text, TextBox32.Text, TextBox33.Text, TextBox34.Text, TextBox35.Text, TextBox36.Text, TextBox37.Text,
                                              TextBox3.Text, TextBox4.Text, TextBox5.Text, TextBox6.Text, TextBox9.Text, TextBox10.Text, TextBox38.Text, TextBox11.Text, TextBox12.Text,
                                              TextBox13.Text, TextBox14.Text, UsuCodigo, EmpCodigo, TipoEnvio, TextBox2.Text, EnLinea)

            If Respuesta = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("Registro no se ha guardado")
                Exit Sub
            End If
        Else

            ' TxtMoneda1.Tag still holds the CODIGO copied in by AsignarDataBinds, because
            ' removing a binding does not reset the property. That value identifies the row to
            ' update.
            Respuesta = sentConfigDE.Modificar(TxtMoneda1.Tag, UsuCodigo, EmpCodigo, TxtMoneda1.TxtMonedaBase, TxtMoneda2.TxtMonedaBase,
                                               TextBox30.Text, TextBox31.Text, TextBox32.Text, TextBox33.Text, TextBox34.Text, TextBox35.Text, TextBox36.Text, TextBox37.Text,
                                              TextBox3.Text, TextBox4.Text, TextBox5.Text, TextBox6.Text, TextBox9.Text, TextBox10.Text, TextBox38.Text, TextBox11.Text, TextBox12.Text,
                                              TextBox13.Text, TextBox14.Text, TipoEnvio, TextBox2.Text, EnLinea)

            If Respuesta = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro No se Modifico")
                Exit Sub
            End If

        End If

        HabilitarBotones()
        cmdNuevo.Focus()

        ' Marks the loaded data as stale. The insert branch reloads at once through
        ' VerificarDatos, while after an update the flag stays True until the next VerificarDatos
        ' call.
        CargarDatos = True

        ' After an update, the caption is restored and Nuevo stays off while a record exists; the
        ' fields already show what was saved. After an insert, the screen is cleared and reloaded.
        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            If dtCodigo.Rows.Count > 0 Then cmdNuevo.Enabled = False
        Else
            Limpiar()
            VerificarDatos()
            ' After the reload, the binding position moves to the last CODIGO row, Count - 1; with
            ' one stored record that is position 0. AsignarDataBinds then copies that row's values
            ' again.
            BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
            AsignarDataBinds()
        End If

        ' Reached only after a successful save, because both failure branches exit early.
        CargarConfiguracionesDE()

    End Sub

    ''' <summary>
    ''' Cancelling an edit restores the caption and keeps Nuevo off while a record exists, so the
    ''' edited text stays on screen. Cancelling a new entry clears the fields and reloads the
    ''' stored record.
    ''' </summary>
    Sub Cancelar()

        HabilitarBotones()

        cmdNuevo.Focus()

        ' Marks the data as stale so the VerificarDatos call below reloads the stored record. In
        ' the update branch, the flag stays set until the next call.
        CargarDatos = True

        If cmdGrabar.Text = "&Grabar Mod." Then
            cmdGrabar.Text = "&Grabar"
            If dtCodigo.Rows.Count > 0 Then cmdNuevo.Enabled = False
        Else
            Limpiar()
            VerificarDatos()
        End If

    End Sub

    ''' <summary>
    ''' Copies the current record into the controls: it binds them, reads the bound values out, then
    ''' removes every binding. The controls keep plain values that edits do not push back into the
    ''' tables, and the next call can bind again without clashing with old bindings.
    ''' </summary>
    Private Sub AsignarDataBinds()

        ' A control rejects a second binding to the same property with ArgumentException, so any
        ' leftover bindings are removed first.
        LimpiarDatabinds()

        ' Binding Tag to CODIGO picks the key at the current position of the form's BindingContext
        ' for dtCodigo. Grabar moves that position to the last row before calling here.
        TxtMoneda1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODIGO"))

        ' The detail table is fetched by that key straight after binding, so the Tag must already
        ' hold it. Val turns it into a number; for example, a Tag of "7" becomes 7.
        dtDescripcion = sentConfigDE.DtRecorrerDescripcion(Val(TxtMoneda1.Tag))
        TxtMoneda1.DataBindings.Add(New Binding("Text", dtDescripcion, "CANTIDADPETICIONES"))
        TxtMoneda2.DataBindings.Add(New Binding("Text", dtDescripcion, "CANTIDADREINTENTOS"))
        TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        ' TextBox1 and TextBox2.Tag only carry values: they are read below to set the radio
        ' buttons and CheckBox1.
        TextBox1.DataBindings.Add(New Binding("Text", dtDescripcion, "TIPOENVIO"))

        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "URL"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "ENLINEA"))

        TextBox30.DataBindings.Add(New Binding("Text", dtDescripcion, "ASINCPETICIONVENTA"))
        TextBox31.DataBindings.Add(New Binding("Text", dtDescripcion, "ASINCRESPUESTAVENTA"))
        TextBox32.DataBindings.Add(New Binding("Text", dtDescripcion, "ASINCPETICIONNOTACR"))
        TextBox33.DataBindings.Add(New Binding("Text", dtDescripcion, "ASINCRESPUESTANOTACR"))
        TextBox34.DataBindings.Add(New Binding("Text", dtDescripcion, "ASINCPETICIONNOTADE"))
        TextBox35.DataBindings.Add(New Binding("Text", dtDescripcion, "ASINCRESPUESTANOTADE"))
        TextBox36.DataBindings.Add(New Binding("Text", dtDescripcion, "ASINCPETICIONREMISION"))
        TextBox37.DataBindings.Add(New Binding("Text", dtDescripcion, "ASINCRESPUESTAREMISION"))

        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "SINCPETICIONVENTA"))
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "SINCPETICIONNOTACR"))
        TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "SINCPETICIONNOTADE"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "SINCPETICIONREMISION"))

        TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRECCIONRUC"))
        TextBox10.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRECCIONKUDE"))
        TextBox38.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRECCIONCDC"))

        TextBox11.DataBindings.Add(New Binding("Text", dtDescripcion, "PUERTO"))
        TextBox12.DataBindings.Add(New Binding("Text", dtDescripcion, "HOST"))
        TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "CREDENCIALMAIL"))
        TextBox14.DataBindings.Add(New Binding("Text", dtDescripcion, "CREDENCIALPASSW"))

        ' A stored TIPOENVIO of 0 selects RadioButton1, and any other text selects RadioButton2,
        ' which Grabar turns back into 1.
        If TextBox1.Text = "0" Then
            RadioButton2.Checked = False
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
            RadioButton1.Checked = False
        End If

        ' An ENLINEA of 1 checks CheckBox1, and any other value clears it. Grabar maps the box
        ' back to 1 or 0.
        If TextBox2.Tag = "1" Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

        ' Removing the bindings here keeps the copied Text and Tag values but cuts the link to
        ' dtCodigo and dtDescripcion.
        LimpiarDatabinds()

    End Sub

    ''' <summary>
    ''' Must list every control bound in AsignarDataBinds. A control left out would keep its
    ''' binding, and the next AsignarDataBinds would throw when adding the same property again.
    ''' </summary>
    Private Sub LimpiarDatabinds()

        TxtMoneda1.DataBindings.Clear()
        TxtMoneda2.DataBindings.Clear()
        TextBox30.DataBindings.Clear()
        TextBox31.DataBindings.Clear()
        TextBox32.DataBindings.Clear()
        TextBox33.DataBindings.Clear()
        TextBox34.DataBindings.Clear()
        TextBox35.DataBindings.Clear()
        TextBox36.DataBindings.Clear()
        TextBox37.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox38.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        TextBox12.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        TextBox14.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Lets through only digits, Enter and Backspace. Any other character has KeyAscii set to 0 and
    ''' is then marked Handled, which stops it reaching the box. For example, 'a' gives InStr 0 and
    ''' is dropped, while '5' is found at position 6 and kept. Minus signs and decimal separators
    ''' are dropped too.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Numero As Object

        Numero = "0123456789" & Chr(Keys.Enter) & Chr(Keys.Back)
        If InStr(Numero, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        ' Enter (13) passes the filter and moves focus to TxtMoneda2. The key itself is not marked
        ' Handled.
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same digit filter as TxtMoneda1. Enter moves to TextBox30, the first of the TextBox30 to
    ''' TextBox37 group.
    ''' </summary>
    Private Sub TxtMoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Numero As Object

        Numero = "0123456789" & Chr(Keys.Enter) & Chr(Keys.Back)
        If InStr(Numero, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            TextBox30.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This handler and the other text-box KeyPress handlers below filter nothing; they only move
    ''' focus on Enter. This group chains TextBox3, TextBox4, TextBox5 and TextBox6.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox4.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox6.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter on the last field of the TextBox3 group shows Panel3 before focusing TextBox9. The
    ''' panel comes first because Focus does nothing on a control that is not visible.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Panel1.Visible = False
            Panel2.Visible = False
            Panel3.Visible = True
            Panel4.Visible = False
            Panel5.Visible = False
            TextBox9.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter chain for the RUC, KUDE and CDC fields: TextBox9, TextBox10, then TextBox38.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox38.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter chain for the mail settings: TextBox11, TextBox12, TextBox13, then TextBox14.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox13.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox14.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TextBox14 is the last field in its chain, so Enter leaves focus on TextBox14 itself.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox14.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' TextBox22, TextBox25, TextBox23 and TextBox21 form a separate chain in that order. Enter on
    ''' the last box moves focus to cmdGrabar, so the next Enter presses it.
    ''' </summary>
    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox25.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox23.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox21.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            cmdGrabar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows follow the same order as Enter. At the first and last field of a group,
    ''' the arrow refocuses the current box, and no arrow handler changes which panel is shown; only
    ''' Enter does that.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox30.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox38.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox14.Focus()
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox14.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Unlike the other groups, arrows wrap around here: Up on TextBox22 goes to TextBox21, and
    ''' Down on TextBox21 returns to TextBox22.
    ''' </summary>
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox21.Focus()
            Case Keys.Down
                TextBox25.Focus()
        End Select
    End Sub
    Private Sub TextBox25_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox22.Focus()
            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub
    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox25.Focus()
            Case Keys.Down
                TextBox21.Focus()
        End Select
    End Sub
    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox22.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Each of the five tab buttons shows exactly one panel and hides the other four.
    ''' cmdAsincronico shows Panel1, cmdSincronico Panel2, cmdConsulta Panel3, cmdCorreo Panel4 and
    ''' cmdOtros Panel5.
    ''' </summary>
    Private Sub cmdLaborales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAsincronico.Click
        Panel1.Visible = True
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
    End Sub
    Private Sub cmdMovimientos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSincronico.Click
        Panel1.Visible = False
        Panel2.Visible = True
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
    End Sub
    Private Sub cmdSexo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsulta.Click
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = True
        Panel4.Visible = False
        Panel5.Visible = False
    End Sub
    Private Sub cmdCategoria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCorreo.Click
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = True
        Panel5.Visible = False
    End Sub
    Private Sub cmdliquidacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOtros.Click
        Panel1.Visible = False
        Panel2.Visible = False
        Panel3.Visible = False
        Panel4.Visible = False
        Panel5.Visible = True
    End Sub
    ''' <summary>
    ''' Rebuilds all five button fonts from the current panel visibility, so the visible panel's
    ''' button is bold and the rest are regular. Switching panels raises this twice, once for the
    ''' panel hidden and once for the panel shown, and both calls give the same result.
    ''' </summary>
    Private Sub Panel_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.VisibleChanged, Panel2.VisibleChanged, Panel3.VisibleChanged, Panel4.VisibleChanged, Panel5.VisibleChanged
        If Panel1.Visible = True Then cmdAsincronico.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold) Else cmdAsincronico.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        If Panel2.Visible = True Then cmdSincronico.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold) Else cmdSincronico.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        If Panel3.Visible = True Then cmdConsulta.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold) Else cmdConsulta.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        If Panel4.Visible = True Then cmdCorreo.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold) Else cmdCorreo.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        If Panel5.Visible = True Then cmdOtros.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold) Else cmdOtros.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
    End Sub

    Private Sub TextBox29_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then KeyAscii = 0
        If KeyAscii = 13 Then
            Panel1.Visible = False
            Panel2.Visible = False
            Panel3.Visible = True
            Panel5.Visible = False
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter chain over the bound ASINC columns, TextBox30 to TextBox37 in numeric order. The
    ''' TextBox34 and TextBox35 handlers appear out of order in the file, but the chain still runs
    ''' 33, 34, 35, 36.
    ''' </summary>
    Private Sub TextBox30_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox30.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox31.Focus()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox31_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox31.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox32.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox32_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox32.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox33.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox33_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox33.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox34.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox35_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox35.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox36.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox34_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox34.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox35.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox36_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox36.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            TextBox37.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter on the last asynchronous field moves on to the next group: Panel2 is shown first, then
    ''' TextBox3 is focused.
    ''' </summary>
    Private Sub TextBox37_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox37.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Panel1.Visible = False
            Panel2.Visible = True
            Panel3.Visible = False
            Panel4.Visible = False
            Panel5.Visible = False
            TextBox3.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up from TextBox30 goes back to TxtMoneda2, so TxtMoneda1 through TextBox37 form one arrow
    ''' sequence.
    ''' </summary>
    Private Sub TextBox30_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox30.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                TextBox31.Focus()
        End Select
    End Sub
    Private Sub TextBox31_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox31.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox30.Focus()
            Case Keys.Down
                TextBox32.Focus()
        End Select
    End Sub
    Private Sub TextBox32_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox32.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox31.Focus()
            Case Keys.Down
                TextBox33.Focus()
        End Select
    End Sub
    Private Sub TextBox33_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox33.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox32.Focus()
            Case Keys.Down
                TextBox34.Focus()
        End Select
    End Sub
    Private Sub TextBox34_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox34.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox33.Focus()
            Case Keys.Down
                TextBox35.Focus()
        End Select
    End Sub
    Private Sub TextBox35_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox35.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox34.Focus()
            Case Keys.Down
                TextBox36.Focus()
        End Select
    End Sub
    Private Sub TextBox36_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox36.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox35.Focus()
            Case Keys.Down
                TextBox37.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down on TextBox37 keeps focus on TextBox37; only Enter moves on to the next panel.
    ''' </summary>
    Private Sub TextBox37_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox37.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox36.Focus()
            Case Keys.Down
                TextBox37.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter on TextBox38, the last of the TextBox9 chain, shows Panel4 and then focuses TextBox11.
    ''' </summary>
    Private Sub TextBox38_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox38.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            Panel1.Visible = False
            Panel2.Visible = False
            Panel3.Visible = False
            Panel4.Visible = True
            Panel5.Visible = False
            TextBox11.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up on TextBox3 keeps focus on TextBox3 rather than returning to TextBox37, so arrow movement
    ''' stays inside the group.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox38_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox38.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox38.Focus()
        End Select
    End Sub
End Class
End Namespace

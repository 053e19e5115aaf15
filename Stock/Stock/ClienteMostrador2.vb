' Lets an operator create or edit a counter client. The code typed in TextBox2 is looked up, an
' existing record is bound into the controls by AsignarDataBindsBuscar, and Grabar validates the
' fields before calling InsertarMostrador or ModificarMostrador on sentClientes. Each lookup field
' keeps the visible number in Text and the internal key in Tag; the Validated handlers and the '*'
' search dialogs fill both the Tag and the paired description label, and Grabar saves the Tags.
' The mode is carried by the caption of cmdGrabar: "&Grabar" means insert, while Modificar changes
' it to "&Grabar Mod." and makes TextBox2 read-only, and both Grabar and TextBox2_Validated branch
' on that caption. Enter and the arrow keys move focus along a fixed field order, Escape closes
' the form, and the window state and gradient colours are read from and written back to an XML
' file beside the assembly.
Imports Funcion
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports FacturacionElectronica
Imports Emailer


Namespace Stock
Partial Public Class ClienteMostrador2
    Private estado As Integer = 0
    Private campo_clave_tablas As Long
    ''' <summary>
    ''' Shared helper for the code-to-key and key-to-description lookups against the lookup tables;
    ''' most of its calls here are filtered by EmpCodigo.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Client data access: DsRecorrerDescripcion reads the record that is bound into the form, and
    ''' InsertarMostrador and ModificarMostrador save it.
    ''' </summary>
    Dim sentClientes As New SentClientes.Clientes
    Dim ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim codPlanCuenta, codZona, codCobrador, codVendedor, codTipoCliente As String
    ''' <summary>
    ''' Names of the two gradient colours, refreshed whenever either colour picker changes.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim codigo_contable As String
    Dim temp_Cuenta As String
    Dim TextoCuenta1 As String
    ''' <summary>
    ''' Record loaded by AsignarDataBindsBuscar. It is held in a field because the control bindings
    ''' keep reading from it for as long as they exist.
    ''' </summary>
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Checks the mail host of the address in TextBox9, but only after the address syntax has
    ''' passed.
    ''' </summary>
    Private validador As New ValidadorDeCorreo()
    Private CargarUltimo As Integer = 0

    ''' <summary>
    ''' Fires for either colour picker, so one handler keeps both stored names in step with the
    ''' pickers.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
                        ByVal e As System.EventArgs) _
                        Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' Repainting at once makes OnPaintBackground redraw the gradient with the new colour.
        Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient that runs from the top-left picker
    ''' colour to the bottom-right one, in place of the default flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush
        ' Any exception raised while building the brush or filling the rectangle is swallowed, and
        ' the background is left unpainted; the Finally block disposes the brush only if it was
        ' created.
        Try
            brush = New LinearGradientBrush(ClientRectangle, _
                        TopLeftColor.Color, BottomRightColor.Color, _
                        LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient spans the full client rectangle, so a resize repaints everything and the
    ''' gradient is recomputed for the new size.
    ''' </summary>
    Private Sub Cliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Restores the window state and both gradient colours from the XML file beside the executing
    ''' assembly. It is called once from Cliente_Load, and Clientes_Closing writes the same three
    ''' keys back.
    ''' </summary>
    Sub Configuraciones()
        Dim MyAssembly As Assembly
        MyAssembly = Assembly.GetExecutingAssembly()

        Dim AssemblyPath As String = MyAssembly.Location
        Dim Directorio As String = AssemblyPath
        Directorio = System.IO.Path.GetDirectoryName(AssemblyPath)
        Dim f As New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Dim XmlDoc As New System.Xml.XmlDocument()

        XmlDoc.Load(f.FullName)
        ' Only <add> children of configuration/Usuario are examined. The file and both elements
        ' must exist, or loading or iterating raises an exception.
        For Each oNode As XmlNode In XmlDoc.Item("configuration").Item("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = "ClientesMostrador" Then
                    ' A stored value of "1" maximises the form; any other value gives normal size.
                    If oNode.Attributes.GetNamedItem("value").Value = "1" Then Me.WindowState = FormWindowState.Maximized Else Me.WindowState = FormWindowState.Normal
                End If
                ' Colours are stored by name and rebuilt with Color.FromName, which matches the
                ' Color.Name text that Clientes_Closing writes.
                If oNode.Attributes.GetNamedItem("key").Value = "ClientesMostradorColor1" Then TopLeftColor.Color = Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString())
                If oNode.Attributes.GetNamedItem("key").Value = "ClientesMostradorColor2" Then BottomRightColor.Color = Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString())
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes the current window state and colour names into the same keys that Configuraciones
    ''' reads. Keys missing from the file are not added, so only entries that already exist are
    ''' updated.
    ''' </summary>
    Private Sub Clientes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim MyAssembly As Assembly
        MyAssembly = Assembly.GetExecutingAssembly()

        Dim AssemblyPath As String = MyAssembly.Location
        Dim Directorio As String = AssemblyPath
        Directorio = System.IO.Path.GetDirectoryName(AssemblyPath)
        Dim f As New System.IO.FileInfo(Directorio & "\ElriVo.xml")
        Dim XmlDoc As New System.Xml.XmlDocument()

        XmlDoc.Load(f.FullName)
        For Each oNode As XmlNode In XmlDoc.Item("configuration").Item("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = "ClientesMostrador" Then
                    If Me.WindowState = FormWindowState.Maximized Then oNode.Attributes.GetNamedItem("value").Value = "1" Else oNode.Attributes.GetNamedItem("value").Value = "0"
                End If
                If oNode.Attributes.GetNamedItem("key").Value = "ClientesMostradorColor1" Then oNode.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                If oNode.Attributes.GetNamedItem("key").Value = "ClientesMostradorColor2" Then oNode.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
            End If
        Next
        ' Saves in place, overwriting the file that was read at startup.
        XmlDoc.Save(f.FullName)
    End Sub
    ''' <summary>
    ''' Gives the form's controls a uniform look and Escape handling: fonts come from the TAMANO
    ''' sizes plus a quarter point, and colours from the Principal.CONCOLOR settings chosen by
    ''' control type.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim sentFuncion As New Funcion.Funcion
        Dim elem As Control
        Dim fuente1 As Single = TAMANO1 + 0.25
        Dim fuente2 As Single = TAMANO2 + 0.25
        Dim fuente3 As Single = TAMANO3 + 0.25
        Dim fuente4 As Single = TAMANO4 + 0.25


        ' Only the direct children of elControl are visited. Controls nested inside containers
        ' keep their designer font and colour and get no Escape handler.
        For Each elem In elControl.Controls


            ' Every visited control, whatever its type, routes KeyPress to Salir, so Escape closes
            ' the form from any of them.
            AddHandler elem.KeyPress, AddressOf Me.Salir ' Añade el manejador al evento.
            ' Types are matched by runtime class name. A derived control with a different class
            ' name falls through every branch and keeps its look.
            If elem.GetType.Name = "TextBox" Or elem.GetType.Name = "RadioButton" Or elem.GetType.Name = "TxtConta" Or elem.GetType.Name = "TxtMoneda" Or elem.GetType.Name = "ComboBox" Or elem.GetType.Name = "CheckedListBox" Then
                elem.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The helper splits Principal.CONCOLOR1 into red, green and blue, and the colour
                ' is rebuilt as opaque from those parts.
                elem.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR1), sentFuncion.ColorGreen(Principal.CONCOLOR1), sentFuncion.ColorBlue(Principal.CONCOLOR1))
            End If
            If elem.GetType.Name = "Label" Or elem.GetType.Name = "GroupBox" Then
                elem.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elem.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR2), sentFuncion.ColorGreen(Principal.CONCOLOR2), sentFuncion.ColorBlue(Principal.CONCOLOR2))
            End If
            If elem.GetType.Name = "CheckBox" Or elem.GetType.Name = "FlatCheckBox" Then
                elem.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elem.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR4), sentFuncion.ColorGreen(Principal.CONCOLOR4), sentFuncion.ColorBlue(Principal.CONCOLOR4))
            End If
            If elem.GetType.Name = "Button" Then
                elem.Font = New System.Drawing.Font("Microsoft Sans Serif", fuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elem.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(Principal.CONCOLOR3), sentFuncion.ColorGreen(Principal.CONCOLOR3), sentFuncion.ColorBlue(Principal.CONCOLOR3))
            End If

        Next
    End Sub
    ''' <summary>
    ''' Turns the save and cancel buttons off. Grabar calls it after a save attempt, just before
    ''' clearing and closing the form.
    ''' </summary>
    Public Sub HabilitarBotones()

        cmdGrabar.Enabled = False

        cmdCancelar.Enabled = False


    End Sub
    ''' <summary>
    ''' Turns the save and cancel buttons on. Modificar calls it when the form switches to edit
    ''' mode.
    ''' </summary>
    Public Sub DeshabilitarBotones()

        cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
    End Sub
    ''' <summary>
    ''' Shows a message through the shared popup control with the form title, auto-hide and a fade
    ''' speed of 25. Each call overwrites the previous message.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)

        WinPopup1.WinPopupTitulo = "ElriVo"
        WinPopup1.WinPopupMensaje = mensaje_desplegar
        WinPopup1.WinPopupAutoHide = True
        WinPopup1.WinPopupGosthSpeed = 25
        WinPopup1.WinPopupAutoShow = True
        WinPopup1.WinPopupGosth = True

    End Sub
    Public Sub VerificarDatos()


    End Sub
    ''' <summary>
    ''' Resets the form to an empty new-client state with default price list and city, and removes
    ''' the bindings to any previously loaded record.
    ''' </summary>
    Public Sub Limpiar()

        ' Bindings are removed first, so the values set below are no longer tied to the record
        ' that was loaded earlier.
        TextBox1.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox17.DataBindings.Clear()
        TextBox18.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox13.DataBindings.Clear()
        Label14.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label4.DataBindings.Clear()
        TextBox25.DataBindings.Clear()
        Label49.DataBindings.Clear()
        TextBox25.DataBindings.Clear()
        Label49.DataBindings.Clear()

        TextBox1.Text = ""
        TextBox4.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""

        TextBox6.Text = ""
        TextBox8.Text = ""
        TextBox13.Text = ""
        TextBox9.Text = ""

        TextBox10.Text = ""
        Label14.Text = ""
        Label4.Text = ""
        Label7.Text = ""
        Label41.Text = ""
        Label9.Text = ""
        Label49.Text = ""
        ' The price list defaults to number 1 and the city to a fixed value; the other fields
        ' start empty.
        TextBox3.Text = "1"
        TextBox5.Text = ""
        TextBox7.Text = ""
        TextBox23.Text = ""
        TextBox25.Text = ""
        TextBox6.Text = "ASUNCION"
        ' Calling the Validated handlers directly re-derives each Tag and description label from
        ' the reset text. List 1 is looked up, an empty route gives Tag 0, and the repartidor,
        ' cobrador and rubro handlers act only while cmdGrabar is enabled.
        TextBox3_Validated(Nothing, Nothing)
        TextBox5_Validated(Nothing, Nothing)
        TextBox7_Validated(Nothing, Nothing)
        TextBox23_Validated(Nothing, Nothing)
        TextBox25_Validated(Nothing, Nothing)
        ' The RUC box is left holding a single space rather than being empty.
        TextBox18.Text = " "
        Fecha1.ResetText()
        CheckBox1.Checked = False
        CheckBox1.Enabled = True
        ' TextBox1 receives the key returned by an insert and stays hidden.
        TextBox1.Visible = False
    End Sub
    ''' <summary>
    ''' Sets the label captions, button captions and tooltips in code. Grabar and TextBox2_Validated
    ''' detect insert mode by comparing against the "&amp;Grabar" caption set here.
    ''' </summary>
    Public Sub Texto()
        Label1.Text = "Código"

        Label3.Text = "Apellido y Nombre/Razón Social"
        Label20.Text = "CI"
        Label21.Text = "RUC"
        Label6.Text = "Dirección"
        Label8.Text = "Teléfono"

        Label13.Text = "Vendedor"
        Label2.Text = "Lista Precio"
        Label5.Text = "Ruta"
        Label48.Text = "Rubro del Cliente"

        Label11.Text = "Mayorista"

        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"

        Tool.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")

    End Sub
    ''' <summary>
    ''' Builds the current date as day/month/year, with a two-digit day and month and a four-digit
    ''' year; for example, day 7 of month 3 becomes "07/03/" followed by the year. Each part reads
    ''' Now separately.
    ''' </summary>
    Private Function funFecha() As String
        Dim sfecha As String
        sfecha = Format(Now, "dd")
        sfecha = sfecha + "/" + Format(Now, "MM")
        sfecha = sfecha + "/" + Format(Now, "yyyy")
        Return sfecha
    End Function
    ''' <summary>
    ''' The startup order matters. The code is resolved first, then the look, captions and defaults
    ''' are applied, and finally any matching record is bound over those defaults.
    ''' </summary>
    Private Sub Cliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Resolves the number TextBox2 holds when the form loads into its internal key; 0 means no
        ' such client exists for the company.
        TextBox2.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox2.Text, EmpCodigo)
        AsignarEventos(Me)
        Texto()
        ' Limpiar runs before binding, so the defaults are in place when no record is found.
        ' AsignarDataBindsBuscar then overrides them with the stored values.
        Limpiar()
        Configuraciones()
        AsignarDataBindsBuscar(Val(TextBox2.Tag))
        TextBox4.SelectAll()

    End Sub
    '.................... BOTON GRABAR  ............................................
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click

        ' All saving logic, including validation, lives in Grabar, so the button and any other
        ' caller behave the same way.
        Grabar()

    End Sub


    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click

        ' Cancelar clears the form and closes it with a Cancel result.
        Cancelar()

    End Sub


    ''' <summary>
    ''' Validates the form and saves the client. It inserts or updates depending on the cmdGrabar
    ''' caption, sets DialogResult for the caller, and on every path except a failed update it
    ''' clears and closes the form.
    ''' </summary>
    Sub Grabar()

        ' Checks run in a fixed order and stop at the first failure, which shows the popup and
        ' focuses the offending field. Nothing is saved until every check has passed.
        If TextBox2.Text.Trim = "" Then

            Mensaje("Ingrese código de Cliente")
            TextBox2.Focus()

        ElseIf TextBox4.Text.Trim = "" And TextBox4.Text.Trim = "" Then

            Mensaje("Debe ingresar el nombre del Cliente")
            TextBox4.Focus()

        ElseIf TextBox13.Text.Trim = "" Then

            Mensaje("Ingrese código de Vendedor")
            TextBox13.Focus()

        ElseIf TextBox3.Text.Trim = "" Then

            Mensaje("Ingrese una Lista de Precios")
            TextBox3.Focus()

        ElseIf TextBox5.Text.Trim = "" Then

            Mensaje("Ingrese un codigo de Ruta")
            TextBox5.Focus()

        ElseIf TextBox23.Text.Trim = "" Then

            Mensaje("Ingrese un codigo de Repartidor")
            TextBox23.Focus()

        ElseIf TextBox7.Text.Trim = "" Then

            Mensaje("Ingrese un codigo de Cobrador")
            TextBox7.Focus()
        ElseIf TextBox25.Text.Trim = "" Then

            Mensaje("Ingrese Rubro del Cliente")
            TextBox25.Focus()
        ElseIf TextBox8.TextLength = 0 Then

            Mensaje("Debe cargar un Teléfono")
            TextBox8.Focus()
        ElseIf Not IsNumeric(TextBox8.Text) Then

            Mensaje("Teléfono inválido")
            TextBox8.Text = " "
            TextBox8.Focus()
        ElseIf TextBox8.Text.Trim = "123456" Then

            Mensaje("Teléfono inválido")
            TextBox8.Text = " "
            TextBox8.Focus()
        ElseIf TextBox8.Text.Trim().Length < 6 Then

            Mensaje("Teléfono inválido debe contener al menos 6 digitos")
            TextBox8.Text = " "
            TextBox8.Focus()

        Else

            Dim Tipo_Cliente, Zonas As String
            Dim Fecha_Vigencia As String


            ' Every client saved here gets tipo cliente number 2 and zona number 1, both converted
            ' to their internal keys for the current company.
            Tipo_Cliente = "2"
            Zonas = "1"


            codTipoCliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", Tipo_Cliente, EmpCodigo)
            codZona = sentFuncion.Validar_Tabla("CODZONA", "ZONA", "NUMZONA", Zonas, EmpCodigo)
            ' Now is converted implicitly to a string in the current culture's date format.
            Fecha_Vigencia = Now()
            Dim cont As Integer = 0

            ' The button caption selects insert or update; Modificar changes it to "&Grabar Mod.".
            If Me.cmdGrabar.Text = "&Grabar" Then

                ' Lookup fields pass their Tag (the internal key), not the number shown to the
                ' user. The insert result, written into TextBox1, is the new client key.
                TextBox1.Text = sentClientes.InsertarMostrador(TextBox2.Text.Trim, "", TextBox4.Text.Trim, UsuCodigo, EmpCodigo, CUENTACLIENTE, codZona, TextBox7.Tag, TextBox13.Tag, codTipoCliente, TextBox17.Text.Trim, TextBox18.Text.Trim, TextBox6.Text.Trim, TextBox8.Text.Trim, "", "", TextBox9.Text.Trim, "", 0, Fecha_Vigencia, 0, "", 0, "", Fecha1.FechaCadena, TextBox3.Tag, TextBox5.Tag, TextBox23.Tag, TextBox25.Tag, Val(CheckBox1.Checked))

                ' A positive key means the row was created; otherwise the form is reset and the
                ' caller gets Cancel.
                If TextBox1.Text > 0 Then
                    Mensaje("Registro guardado correctamente")
                    Me.DialogResult = DialogResult.OK
                Else
                    Mensaje("El registro no se ha guardado")
                    Limpiar()
                    Me.DialogResult = DialogResult.Cancel
                End If
            Else
                ' The update counts as successful only when the call returns exactly -1; any other
                ' value is treated as a failure.
                If sentClientes.ModificarMostrador(TextBox2.Tag, TextBox2.Text.Trim, "", TextBox4.Text.Trim, UsuCodigo, EmpCodigo, CUENTACLIENTE, codZona, TextBox7.Tag, TextBox13.Tag, codTipoCliente, TextBox17.Text.Trim, TextBox18.Text.Trim, TextBox6.Text.Trim, TextBox8.Text.Trim, "", "", TextBox9.Text.Trim, "", 0, Fecha_Vigencia, 0, "", 0, "", Fecha1.FechaCadena, TextBox3.Tag, TextBox5.Tag, TextBox23.Tag, TextBox25.Tag, Val(CheckBox1.Checked)) = -1 Then
                    Mensaje("Registro Modificado")
                    Me.DialogResult = DialogResult.OK
                Else
                    Mensaje("Registro No se Modifico")
                    Me.DialogResult = DialogResult.Cancel
                    ' When an update fails, the form stays open with the entered data and the
                    ' buttons still enabled, so the user can correct the data and try again.
                    Return

                End If
            End If
            ' Reached after a successful insert, a failed insert or a successful update; all three
            ' disable the buttons, clear the form and close it.
            HabilitarBotones()
            Limpiar()
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Switches the form to edit mode for an existing client. The code can no longer be changed,
    ''' the buttons are enabled, and the caption change makes Grabar call ModificarMostrador.
    ''' </summary>
    Sub Modificar()
        TextBox2.ReadOnly = True
        DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar Mod."
    End Sub
    ''' <summary>
    ''' Clears the form before closing, so no half-entered values remain bound or visible, and
    ''' returns Cancel to the caller.
    ''' </summary>
    Sub Cancelar()
        Limpiar()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Adding a binding for a property that is already bound throws an exception, so
    ''' AsignarDataBindsBuscar calls this first. Only the form and TextBox1 to TextBox10 are cleared
    ''' here; Limpiar clears several of the others.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        'Permite vaciar todos los DataBinds.
        Me.DataBindings.Clear()
        TextBox1.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        TextBox4.DataBindings.Clear()
        TextBox5.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()


    End Sub
    ''' <summary>
    ''' AsignarEventos attaches this to each direct child control. Character 27 is Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Loads the client with the given key and binds its columns to the controls. An unknown key,
    ''' or the code "001", resets the form instead.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        'Cargar los datos de un registro determinado en 
        'los diferentes controles. Específico de búsqueda.
        LimpiarDatabinds()
        ' Fills dtDescripcion for the given client key; the bindings below display its current
        ' row.
        dtDescripcion = sentClientes.DsRecorrerDescripcion(parametro)
        ' Binds only when a client was found and the code is not "001"; otherwise the form is
        ' reset to its defaults.
        If Not TextBox2.Tag = 0 And Not TextBox2.Text = "001" Then
            TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
            TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))
            TextBox17.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCEDULA"))
            TextBox18.DataBindings.Add(New Binding("Text", dtDescripcion, "RUC"))

            TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "DIRECCION"))
            TextBox8.DataBindings.Add(New Binding("Text", dtDescripcion, "TELEFONO"))
            TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "EMAIL"))
            Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHANACIMIENTO"))

            ' Each lookup field gets two bindings: Tag to the internal key that Grabar saves, and
            ' Text to the visible number. The paired label shows the description.
            TextBox13.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
            TextBox13.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
            Label14.DataBindings.Add(New Binding("Text", dtDescripcion, "DESVENDEDOR"))

            TextBox3.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODLISTA"))
            TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMLISTA"))
            Label4.DataBindings.Add(New Binding("Text", dtDescripcion, "DESLISTA"))

            TextBox5.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODRUTA"))
            TextBox5.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUTA"))
            Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUTA"))

            TextBox23.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCHOFER"))
            TextBox23.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCHOFER"))
            Label41.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCHOFER"))

            TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCOBRADOR"))
            TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCOBRADOR"))
            Label9.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCOBRADOR"))

            TextBox25.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODRUBROCLIENTE"))
            TextBox25.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMRUBROCLIENTE"))
            Label49.DataBindings.Add(New Binding("Text", dtDescripcion, "DESRUBROCLIENTE"))
        Else

            Limpiar()


        End If
    End Sub


    ''' <summary>
    ''' Characters absent from StringCadena are discarded. Enter resolves the code to a key and
    ''' pre-fills both document fields from it.
    ''' </summary>
    Private Sub Textbox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                ' Maximo receives a table string with a WHERE clause appended, so it returns the
                ' highest key among clients with exactly this number. Single quotes are doubled so
                ' they stay inside the SQL literal.
                TextBox2.Tag = sentFuncion.Maximo("CODCLIENTE", "CLIENTES WHERE NUMCLIENTE = '" + TextBox2.Text.Replace("'", "''") + "'")

                'OBTENER CADENA DE NRO DE CEDULA
                If TextBox2.Text.Contains("-") Then
                    ' The cédula is the text before the first dash, so "1234567-8" gives
                    ' "1234567"; a code without a dash is copied whole.
                    TextBox17.Text = TextBox2.Text.Split("-")(0).Trim()
                Else
                    TextBox17.Text = TextBox2.Text
                End If

                'ASUMIENDO QUE EL USUARIO INGRESA UN NRO DE RUC CORRECTO EN EL CAMPO CODIGO
                TextBox18.Text = TextBox2.Text
                ' Focus moves to the name only after TextBox18 has received the full code,
                ' including the dash and check digit.
                TextBox4.Focus()
            End If
        End If
        ' Setting Handled stops the rejected character from reaching the text box.
        If keyAscii = 0 Then e.Handled = True


    End Sub
    ''' <summary>
    ''' Same character filter as the code field. Enter moves to the address and skips both document
    ''' boxes.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same filter; Enter moves to the RUC box.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox18.Focus()
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter validates the RUC. Focus moves to the address only when the RUC passes; otherwise the
    ''' key is swallowed and ValidarRUC has already returned focus here.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then

                Dim bandera As Boolean = True
                ValidarRUC(TextBox18.Text, bandera)
                If bandera Then
                    TextBox6.Focus()
                Else
                    e.Handled = True
                    Return
                End If

            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Leaves bandera unchanged when the text is empty or passes every check. At the first failing
    ''' check it shows a message box, refocuses TextBox18 (even when the text came from TextBox2)
    ''' and sets bandera to False.
    ''' </summary>
    Private Sub ValidarRUC(ByVal textoRuc As String, ByRef bandera As Boolean)
        If textoRuc.Length > 0 Then
            If textoRuc.Length > 20 Then
                MsgBox("La cantidad de dígitos ingresados supera el límite")
                bandera = False
                TextBox18.Focus()
                Return
            End If
            If Not textoRuc.Contains("-") Then
                MsgBox("El formato ingresado es incorrecto (falta el guion)")
                bandera = False
                TextBox18.Focus()
                Return
            End If
            ' For "1234567-8" the last dash is at index 7 and the length is 9, so a character
            ' follows it. A trailing dash gives index = length - 1 and is rejected.
            Dim lastindexofbar As Integer = textoRuc.LastIndexOf("-")
            If lastindexofbar >= textoRuc.Length - 1 Then
                MsgBox("Falta el dígito verificador después del guion")
                bandera = False
                TextBox18.Focus()
                Return
            End If
            ' Everything before the last dash is the number, and only the single character after
            ' it is the check digit, so "123-45" compares "4". The result of getDV must equal that
            ' character as a string.
            Dim ruc As String = textoRuc.Substring(0, lastindexofbar)
            Dim dv As String = textoRuc.Substring(lastindexofbar + 1, 1)
            Dim nuevodv As String = sentFuncion.getDV(ruc)
            If nuevodv <> dv Then
                MsgBox("El dígito verificador ingresado es incorrecto")
                bandera = False
                TextBox18.Focus()
                Return
            End If

        End If
    End Sub
    ''' <summary>
    ''' In insert mode, checks the document format of a newly typed code, validates a dashed code as
    ''' a RUC, and hands the document fields to the web-service client. It then either announces a
    ''' new code or switches to edit mode for an existing one.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        ' Fetches the stored cédula for the key in Tag. It serves as a fallback when the RUC box
        ' fails the format test.
        Dim rta As String = funcion.ExecuteScalar("Select numcedula from clientes where codcliente= " & TextBox2.Tag)

        ' Runs only in insert mode. Once Modificar has changed the caption, the code is not
        ' checked again.
        If cmdGrabar.Enabled = True And cmdGrabar.Text = "&Grabar" Then
            If TextBox2.Text.Trim.Length = 0 Then
                Exit Sub
            End If

            ' A RUC is accepted when it has at least 6 characters, does not start with 0 or a
            ' dash, and contains only digits once dashes are removed: "1234567-8" passes,
            ' "0123456" fails.
            If Not String.IsNullOrEmpty(TextBox18.Text) AndAlso TextBox18.Text.Length >= 6 AndAlso Not TextBox18.Text.StartsWith("0") AndAlso Not TextBox18.Text.StartsWith("-") AndAlso TextBox18.Text.Replace("-", "").All(AddressOf Char.IsDigit) Then
            Else
                MsgBox("Formato incorrecto de ruc")
                ' If the RUC fails, a stored cédula of at least 6 characters that does not start
                ' with 0 still lets validation continue. Otherwise focus goes to the RUC box and
                ' checking stops.
                If Not String.IsNullOrEmpty(rta) AndAlso rta.Length >= 6 AndAlso Not rta.StartsWith("0") Then
                Else
                    MsgBox("Formato incorrecto de cedula")
                    TextBox18.Focus()
                    Exit Sub
                End If
            End If

            ' True when no client with this number exists for the company, meaning the code is
            ' new.
            Dim bandera As Boolean = ( _
                sentFuncion.Validar_Tabla( _
                    "CODCLIENTE", _
                    "CLIENTES", _
                    "NUMCLIENTE", _
                    TextBox2.Text.Trim, _
                    EmpCodigo _
                ) = 0 _
            )


            ' New codes need at least 2 characters; existing ones are accepted at any length.
            If bandera Then
                ' NUEVO CLIENTE
                If TextBox2.Text.Trim.Length < 2 Then
                    MsgBox("Para nuevos clientes el código debe tener al menos 2 dígitos")
                    TextBox2.Focus()
                    Exit Sub
                End If
            End If

            'VALIDAR RUC
            Dim band As Boolean = True
            ' A code containing a dash is treated as a RUC and must carry the correct check digit.
            If TextBox2.Text.Contains("-") Then
                ValidarRUC(TextBox2.Text, band)
                If band = False Then
                    Exit Sub
                End If
            End If

            If TextBox2.Text.Trim <> "" Then
                If TextBox2.Text.Trim <> "001" Then
                    ' For any code other than "001", the RUC, cédula and name boxes, together with
                    ' the popup, are passed to consultarucnuevo on the web-service client.
                    Dim Conexion As New FacturacionElectronica.Ws
                    Conexion.consultarucnuevo(TextBox18, TextBox17, TextBox4, WinPopup1, 0)

                End If
            End If

            ' A new code moves focus on to the name; an existing one switches the form to edit
            ' mode.
            If bandera Then
                Mensaje("Código Nuevo!!!")
                TextBox4.Focus()
            Else
                ' CLIENTE YA EXISTE, MODIFICAR.
                Mensaje("Código Existe..!!!")
                Modificar()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Up goes from the code to the vendedor field and Down goes to the name.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox13.Focus()


            Case Keys.Down
                TextBox4.Focus()

        End Select
    End Sub


    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox2.Focus()


            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()


            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()

            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Selects the whole text and focuses the box, so a rejected code can simply be typed over.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)

        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()

    End Sub

    ''' <summary>
    ''' Converts the typed vendedor number into its key (Tag) and description (Label14); empty text
    ''' resets the key to 0.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length <> 0 Then


            If sentFuncion.Validar_Tabla_cod_string("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo) Then
                TextBox13.Tag = sentFuncion.Descripcion_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox13.Text, EmpCodigo)

            Else
                ' For an unknown number the Tag keeps its previous value and only the label is
                ' cleared.
                Mensaje("Codigo no existe...Verifique!!!")
                Label14.Text = ""
                SeleccionaTexto(TextBox13)


            End If
        Else
            TextBox13.Tag = 0
            Label14.Text = ""

        End If

    End Sub
    ''' <summary>
    ''' Enter jumps to the email box. '*' (character 42) opens the vendedor search, but only if it
    ''' passed the StringCadena filter, because a rejected character has keyAscii set to 0.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox9.Focus()

            End If
        End If

        If keyAscii = 42 Then

            ' The four shared search settings name the key, description and number columns and the
            ' table. They are assigned before the dialog is shown.
            Dim codigo = New BuscarCodigo
            Dim funcion = New Funcion.Funcion()
            CodigoBus = "CODVENDEDOR"
            DescripcionBus = "DESVENDEDOR"
            NumCodigoBus = "NUMVENDEDOR"
            NombretablaBus = "VENDEDOR"
            codigo.Text = "Vendedor"


            codigo.ShowDialog()

            If codigo.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim resultado As parametros = codigo.ResultadoBusqueda
                ' The chosen key becomes the Tag, and the number and description are read back
                ' using that key.
                TextBox13.Tag = resultado.CodBuscar
                TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                ' Removing the bindings stops the loaded record from driving this field's Text and
                ' Tag after a manual choice.
                TextBox13.DataBindings.Clear()
                Label14.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", TextBox13.Tag, EmpCodigo)
                Label14.DataBindings.Clear()
            End If

            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            codigo.Dispose()

            ' Marking '*' as handled keeps it from being typed into the box.
            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Up goes back to the phone and Down on to the email.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox9.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Enter moves from the address to the phone.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox8.Focus()

            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()

            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub


    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' Only digits and Backspace may be typed. Enter fails the digit test and is marked handled,
    ''' but still moves focus to the vendedor field when StringCadena contains it.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress

        Dim keyAscii As Short = Asc(e.KeyChar)

        If Not Char.IsDigit(e.KeyChar) AndAlso Not e.KeyChar = ChrW(Keys.Back) Then
            e.Handled = True
        End If

        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox13.Focus()
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()

            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Enter moves from the price list to the route.
    ''' </summary>
    Private Sub TextBox3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to the repartidor field. '*' opens the route search, but only if it passed the
    ''' StringCadena filter.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox23.Focus()
            End If
        End If
        If keyAscii = 42 Then

            Dim codigo = New BuscarCodigo
            Dim funcion = New Funcion.Funcion()
            CodigoBus = "CODRUTA"
            DescripcionBus = "DESRUTA"
            NumCodigoBus = "NUMRUTA"
            NombretablaBus = "RUTAS"
            codigo.Text = "Rutas"


            codigo.ShowDialog()

            If codigo.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim resultado As parametros = codigo.ResultadoBusqueda
                TextBox5.Tag = resultado.CodBuscar
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMRUTA", "RUTAS", "CODRUTA", TextBox5.Tag, EmpCodigo)
                TextBox5.DataBindings.Clear()
                Label7.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "CODRUTA", TextBox5.Tag, EmpCodigo)
                Label7.DataBindings.Clear()
            End If

            codigo.Dispose()

            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()

            Case Keys.Down
                TextBox5.Focus()

        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()

            Case Keys.Down
                TextBox23.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Converts the typed list number into its key (Tag) and description (Label4). An unknown
    ''' number keeps the old Tag and reselects the text; empty text resets the key to 0.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length <> 0 Then


            If sentFuncion.Validar_Tabla_cod_string("NUMLISTA", "TIPOLISTA", "NUMLISTA", TextBox3.Text, EmpCodigo) Then
                TextBox3.Tag = sentFuncion.Descripcion_Tabla("CODLISTA", "TIPOLISTA", "NUMLISTA", TextBox3.Text, EmpCodigo)
                Label4.Text = sentFuncion.Descripcion_Tabla("DESLISTA", "TIPOLISTA", "NUMLISTA", TextBox3.Text, EmpCodigo)

            Else
                Mensaje("Codigo no existe...Verifique!!!")
                Label4.Text = ""
                SeleccionaTexto(TextBox3)


            End If
        Else
            TextBox3.Tag = 0
            Label4.Text = ""

        End If
    End Sub
    ''' <summary>
    ''' Same lookup as the price list, applied to the RUTAS table, with results going to
    ''' TextBox5.Tag and Label7.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then


            If sentFuncion.Validar_Tabla_cod_string("NUMRUTA", "RUTAS", "NUMRUTA", TextBox5.Text, EmpCodigo) Then
                TextBox5.Tag = sentFuncion.Descripcion_Tabla("CODRUTA", "RUTAS", "NUMRUTA", TextBox5.Text, EmpCodigo)
                Label7.Text = sentFuncion.Descripcion_Tabla("DESRUTA", "RUTAS", "NUMRUTA", TextBox5.Text, EmpCodigo)

            Else
                Mensaje("Codigo no existe...Verifique!!!")
                Label7.Text = ""
                SeleccionaTexto(TextBox5)


            End If
        Else
            TextBox5.Tag = 0
            Label7.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Runs only while cmdGrabar is enabled. A Tag of 0 from the lookup means the repartidor number
    ''' is unknown, and focus returns to the box.
    ''' </summary>
    Private Sub TextBox23_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox23.Validated
        Dim rta As Long
        If cmdGrabar.Enabled = True Then
            Label41.Text = ""
            TextBox23.Tag = sentFuncion.Validar_Tabla("CODCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
            If TextBox23.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox23.Focus()
            Else
                Dim resultado As String = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "NUMCHOFER", TextBox23.Text, EmpCodigo)
                Label41.Text = resultado
            End If
        End If
    End Sub

    Private Sub TextBox23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox23.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()

            Case Keys.Down
                TextBox7.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Unlike most fields, this one applies no StringCadena filter. Enter goes to the cobrador
    ''' field and '*' opens the chofer search.
    ''' </summary>
    Private Sub TextBox23_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox23.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)

        If keyAscii = 13 Then TextBox7.Focus()


        If keyAscii = 42 Then


            Dim codigo = New BuscarCodigo
            Dim funcion = New Funcion.Funcion()
            CodigoBus = "CODCHOFER"
            DescripcionBus = "DESCHOFER"
            NumCodigoBus = "NUMCHOFER"
            NombretablaBus = "CHOFERES"
            codigo.Text = "Choferes"


            codigo.ShowDialog()

            If codigo.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim resultado As parametros = codigo.ResultadoBusqueda
                TextBox23.Tag = resultado.CodBuscar

                TextBox23.Text = sentFuncion.Descripcion_Tabla("NUMCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                TextBox23.DataBindings.Clear()
                Label41.Text = sentFuncion.Descripcion_Tabla("DESCHOFER", "CHOFERES", "CODCHOFER", TextBox23.Tag, EmpCodigo)
                Label41.DataBindings.Clear()
            End If

            codigo.Dispose()

            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern as the repartidor field, applied to the COBRADOR table; it acts only while
    ''' cmdGrabar is enabled.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim rta As Long
        If cmdGrabar.Enabled = True Then
            Label9.Text = ""
            TextBox7.Tag = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox7.Text, EmpCodigo)
            If TextBox7.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox7.Focus()
            Else
                Dim resultado As String = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "NUMCOBRADOR", TextBox7.Text, EmpCodigo)
                Label9.Text = resultado
            End If
        End If

    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox23.Focus()
            Case Keys.Down
                TextBox25.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' No character filter here either. Enter goes to the rubro field and '*' opens the cobrador
    ''' search.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)

        If keyAscii = 13 Then TextBox25.Focus()


        If keyAscii = 42 Then

            Dim codigo = New BuscarCodigo
            Dim funcion = New Funcion.Funcion()
            CodigoBus = "CODCOBRADOR"
            DescripcionBus = "DESCOBRADOR"
            NumCodigoBus = "NUMCOBRADOR"
            NombretablaBus = "COBRADOR"
            codigo.Text = "Cobradores"


            codigo.ShowDialog()

            If codigo.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim resultado As parametros = codigo.ResultadoBusqueda
                TextBox7.Tag = resultado.CodBuscar
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMCOBRADOR", "COBRADOR", "CODCOBRADOR", TextBox7.Tag, EmpCodigo)
                TextBox7.DataBindings.Clear()
                Label9.Text = sentFuncion.Descripcion_Tabla("DESCOBRADOR", "COBRADOR", "CODCOBRADOR", TextBox7.Tag, EmpCodigo)
                Label9.DataBindings.Clear()
            End If

            codigo.Dispose()

            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern applied to RUBROCLIENTE. Grabar requires this field to be non-empty.
    ''' </summary>
    Private Sub TextBox25_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox25.Validated
        Dim rta As Long
        If cmdGrabar.Enabled = True Then
            Label49.Text = ""
            TextBox25.Tag = sentFuncion.Validar_Tabla("CODRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox25.Text, EmpCodigo)
            If TextBox25.Tag = 0 Then
                Mensaje("Codigo no existe...Verifique!!!")
                TextBox25.Focus()
            Else
                Dim resultado As String = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox25.Text, EmpCodigo)
                Label49.Text = resultado
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter moves to the save button and is zeroed so the box never receives it. '*' is checked
    ''' only inside the accepted branch.
    ''' </summary>
    Private Sub TextBox25_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox25.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                Me.cmdGrabar.Focus()
                keyAscii = 0
            End If
            If keyAscii = 42 Then

                Dim codigo = New BuscarCodigo
                Dim funcion = New Funcion.Funcion()
                CodigoBus = "CODRUBROCLIENTE"
                DescripcionBus = "DESRUBROCLIENTE"
                NumCodigoBus = "NUMRUBROCLIENTE"
                NombretablaBus = "RUBROCLIENTE"
                codigo.Text = "Rubro Clientes"


                codigo.ShowDialog()

                If codigo.DialogResult = Windows.Forms.DialogResult.OK Then
                    Dim resultado As parametros = codigo.ResultadoBusqueda
                    TextBox25.Tag = resultado.CodBuscar
                    TextBox25.Text = sentFuncion.Descripcion_Tabla("NUMRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", TextBox25.Tag, EmpCodigo)
                    TextBox25.DataBindings.Clear()
                    Label49.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", TextBox25.Tag, EmpCodigo)
                    Label49.DataBindings.Clear()
                End If

                codigo.Dispose()

                e.Handled = True
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Both arrows are marked handled, so the text box does not also process them after focus
    ''' moves.
    ''' </summary>
    Private Sub TextBox25_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox25.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True

            Case Keys.Down
                Me.cmdGrabar.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Only turning the mayorista flag on is checked; turning it off is always allowed.
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        If CheckBox1.Checked Then
            Dim res As Integer
            ' A positive key means this client's key appears in the CLIENTE column of VENTASCONFIG
            ' for the company, which blocks the mayorista flag.
            res = sentFuncion.Validar_Tabla("CODCONFIG", "VENTASCONFIG", "CLIENTE", TextBox2.Tag, EmpCodigo)

            If res > 0 Then
                Mensaje("No puede establecer este cliente como MAYORISTA")
                CheckBox1.Checked = False
            End If
        End If
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated


    End Sub

    ''' <summary>
    ''' Applies the stricter phone rules when the field is left. Each failure blanks the box to a
    ''' single space and refocuses it.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Dim Ctran As Char, CCant As Char, cant As Integer
        If TextBox8.TextLength = 0 Then
            Mensaje("Debe cargar un Teléfono")
            TextBox8.Focus()
            Exit Sub
        End If
        If Not IsNumeric(TextBox8.Text) Then
            Mensaje("Teléfono inválido")
            TextBox8.Text = " "
            TextBox8.Focus()
            Exit Sub
        End If
        If TextBox8.Text.Trim = "123456" Then
            Mensaje("Teléfono inválido")
            TextBox8.Text = " "
            TextBox8.Focus()
            Exit Sub
        End If
        ' Uses the untrimmed length, so the 8 to 15 count includes any spaces.
        If TextBox8.TextLength < 8 Or TextBox8.TextLength > 15 Then
            Mensaje("Teléfono inválido debe contener entre 8 a 15 digitos")
            TextBox8.Text = " "
            TextBox8.Focus()
            Exit Sub
        End If
        Dim cadena As String = TextBox8.Text.Trim
        ' Counts every adjacent pair of equal characters, with an imagined "0" in front.
        ' "0981111111" gives 1 (the leading 0) plus 6 (the run of seven 1s) = 7, which is
        ' rejected; "11223344" gives 4 and passes.
        CCant = "0"
        For Each Ctran In cadena
            If (Ctran = CCant) Then
                cant += 1
            End If
            CCant = Ctran
        Next
        If cant > 5 Then
            Mensaje("Teléfono inválido debe contener un numero valido ")
            TextBox8.Text = " "
            TextBox8.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Lets the user enter edit mode explicitly, without going through TextBox2_Validated.
    ''' </summary>
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    ''' <summary>
    ''' Enter moves from the email to the birth date.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                Me.Fecha1.Focus()

            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves to the price list.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox3.Focus()

            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()

            Case Keys.Down
                Me.Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    ''' <summary>
    ''' Only an empty document number is rejected, with a popup and refocus; the content itself is
    ''' not checked here.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.TextLength = 0 Then
            Mensaje("Debe cargar  N° Documento")
            TextBox17.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Fills the email box with a fixed placeholder address only when it is blank, then moves on to
    ''' the birth date.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If TextBox9.Text.Trim = "" Then
            TextBox9.Text = "innominados@correo.example"
            Fecha1.Focus()
        End If
    End Sub
    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub TextBox25_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox25.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox23_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox23.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves from the birth date to the price list.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim keyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Handled on KeyUp, unlike the other fields. Up returns to the email and Down goes to the
    ''' price list.
    ''' </summary>
    Private Sub Fecha1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyUp
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()

            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated

    End Sub

    ''' <summary>
    ''' A blank email is allowed; only a non-blank address is checked.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim <> "" Then
            ' Syntax is checked first. A host failure only warns in a message box and leaves focus
            ' free, while bad syntax shows the popup and refocuses the box.
            If funcion.IsValidEmail(TextBox9.Text.Trim) Then
                Dim response As Emailer.ValidadorDeCorreo.Response = validador.IsValidHost(New Emailer.ValidadorDeCorreo.Request(TextBox9.Text.Trim))
                If Not response.IsValid Then
                    System.Windows.Forms.MessageBox.Show(response.Message, "Validador de Correos", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                End If
            Else
                Mensaje("Email no válido, vuelva a intentarlo...")
                TextBox9.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox25_TextAlignChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox25.TextAlignChanged

    End Sub
End Class
End Namespace

' Captures one counter customer (number, name, surname or business name, ID card, tax registry
' number, ledger account, phone and email) and saves it as a new row, or as an update when the
' typed number already exists for the current company. Loading styles the child controls, sets
' captions, clears the fields, then restores window state and gradient colours from an XML
' settings file that closing writes back. Leaving the number field runs TextBox2_Validated, which
' sets SiExiste, CodClienteNuevo and the save button caption. Grabar reads those three to choose
' insert or modify, reports to the owning form and closes. Key handlers filter characters, chain
' focus with Enter and the arrows, and open search dialogs on the asterisk.
Imports System.Xml
Imports System.IO

Namespace stock
Partial Public Class ClienteMostrador
    Inherits System.Windows.Forms.Form
    Dim estado As Integer = 0
    Dim sentFuncion As New Funcion.Funcion
    Dim sentClientes As New SentClientes.Clientes
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' While True, VerificarDatos reloads ds and then sets this to False, so the load runs once
    ''' until something sets it back to True.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim ds As New DataTable
    Dim DsMover As New DataSet
    Dim codPlanCuenta As String
    Dim codZona, codCobrador, codVendedor, codTipoCliente As String
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to the settings file by Clients_Closing,
    ''' to be turned back into colours by Color.FromName in Configuraciones.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim codigo_contable, temp_Cuenta, TextoCuenta1 As String
    Dim CargarUltimo As Integer = 0
    ''' <summary>
    ''' Mode flag for Grabar: 0 inserts a new customer, 1 means the typed number matched an existing
    ''' customer, so Grabar modifies CodClienteNuevo. Only TextBox2_Validated changes it.
    ''' </summary>
    Dim SiExiste As Integer = 0
    ''' <summary>
    ''' CODCLIENTE key of the existing customer found by TextBox2_Validated; Grabar passes it to
    ''' ModificarNUEVO when SiExiste is 1.
    ''' </summary>
    Dim CodClienteNuevo As Integer


    ''' <summary>
    ''' Refresh repaints the whole form so OnPaintBackground draws the gradient with the new colour.
    ''' The names are kept so closing can store them as text.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged

        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from the top-left colour to the
    ''' bottom-right colour. LinearGradientBrush throws for an empty rectangle (for example a
    ''' zero-height client area), so exceptions are swallowed and the background is simply left
    ''' unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim gb As System.Drawing.Brush

        Try
            gb = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gb, Me.ClientRectangle)

        Catch

        Finally
            ' The brush stays Nothing when its constructor threw, so it is disposed only if it was
            ' created.
            If Not gb Is Nothing Then
                gb.Dispose()
            End If
        End Try


    End Sub

    Private Sub Cliente_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' A resize must repaint the full form, because the gradient's start and end points depend
        ' on the client rectangle size.
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Reads the window state and gradient colours from ElriVo.xml beside the executing assembly,
    ''' under the configuration/Usuario add entries. A missing key keeps the designer default; a
    ''' missing file makes Load throw.
    ''' </summary>
    Sub Configuraciones()
        Dim Directorio As String
        Dim Final As String
        Dim Archivo As FileInfo

        Dim dom As New XmlDocument
        Dim Child As XmlNode
        Dim ChildB As XmlNode

        Dim Asseblysent As System.Reflection.Assembly
        Asseblysent = System.Reflection.Assembly.GetExecutingAssembly
        Directorio = Asseblysent.Location
        Final = Directorio
        Final = Path.GetDirectoryName(Directorio)
        Archivo = New FileInfo(Final & "\ElriVo.xml")

        dom.Load(Archivo.FullName)
        ' Every add element under configuration/Usuario is scanned, and each key is tested on its
        ' own, so the entries can come in any order. Each add needs both a key and a value
        ' attribute, or reading .Value throws.
        For Each Child In dom.Item("configuration").Item("Usuario")
            If Child.Name = "add" Then
                If Child.Attributes.GetNamedItem("key").Value = "ClienteMostrador" Then
                    ' Only the text "1" maximises the window; any other value, including "0",
                    ' gives the normal state.
                    If Child.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Child.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor1" Then
                    TopLeftColor.Color = Color.FromName(Child.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Child.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor2" Then
                    BottomRightColor.Color = Color.FromName(Child.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reloads the same file and overwrites the value of existing add
    ''' entries only. A key absent from the file is not created, so that setting is not stored. The
    ''' window state is written as "1" for maximised and "0" for anything else, then the file is
    ''' saved over itself.
    ''' </summary>
    Private Sub Clientes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Directorio As String
        Dim Final As String
        Dim Archivo As FileInfo

        Dim dom As New XmlDocument
        Dim Child As XmlNode
        Dim Element As XmlElement
        Dim ChildB As XmlNode

        Dim Asseblysent As System.Reflection.Assembly
        Asseblysent = System.Reflection.Assembly.GetExecutingAssembly
        Directorio = Asseblysent.Location
        Final = Directorio
        Final = Path.GetDirectoryName(Directorio)
        Archivo = New FileInfo(Final & "\ElriVo.xml")

        dom.Load(Archivo.FullName)
        For Each Child In dom.Item("configuration").Item("Usuario")
            If Child.Name = "add" Then
                If Child.Attributes.GetNamedItem("key").Value = "ClienteMostrador" Then

                    If Me.WindowState = FormWindowState.Maximized Then
                        Child.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Child.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If


                If Child.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor1" Then
                    Child.Attributes.GetNamedItem("value").Value = Color1
                End If

                If Child.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor2" Then
                    Child.Attributes.GetNamedItem("value").Value = Color2
                End If

            End If
        Next
        dom.Save(Archivo.FullName)
    End Sub
    ''' <summary>
    ''' Walks only the direct children of elControl, not their nested controls. Each child gets
    ''' Salir on KeyPress so Esc closes the form from any of them. Children are styled by exact
    ''' runtime type name, so a subclass with another name keeps its own look. Font sizes are the
    ''' shared TAMANO values plus 0.25 points; for example, a TAMANO1 of 8 gives 8.25. Colours are
    ''' rebuilt from the red, green and blue parts that sentFuncion extracts from the CONCOLOR
    ''' values.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim DuracionID, DuracionCierre As Integer
        Dim Ctl As System.Windows.Forms.Control
        Dim Tam_Font1, Tam_Font2, Tam_Font3, Tam_Font4 As Single
        Tam_Font1 = TAMANO1 + 0.25
        Tam_Font2 = TAMANO2 + 0.25
        Tam_Font3 = TAMANO3 + 0.25
        Tam_Font4 = TAMANO4 + 0.25
        For Each Ctl In elControl.Controls
            AddHandler Ctl.KeyPress, AddressOf Me.Salir
            If Ctl.GetType.Name = "TextBox" Or Ctl.GetType.Name = "RadioButton" Or Ctl.GetType.Name = "TxtConta" Or Ctl.GetType.Name = "TxtMoneda" Or Ctl.GetType.Name = "ComboBox" Or Ctl.GetType.Name = "CheckedListBox" Then
                Ctl.Font = New Font("Microsoft Sans Serif", Tam_Font1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If Ctl.GetType.Name = "Label" Or Ctl.GetType.Name = "GroupBox" Then
                Ctl.Font = New Font("Microsoft Sans Serif", Tam_Font2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If Ctl.GetType.Name = "CheckBox" Or Ctl.GetType.Name = "FlatCheckBox" Then
                Ctl.Font = New Font("Microsoft Sans Serif", Tam_Font1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))

            End If
            If Ctl.GetType.Name = "Button" Then
                Ctl.Font = New Font("Microsoft Sans Serif", Tam_Font3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctl.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next Ctl

    End Sub
    ''' <summary>
    ''' Switches the save and cancel buttons off; DeshabilitarBotones switches both back on.
    ''' </summary>
    Sub HabilitarBotones()
        Me.cmdGrabar.Enabled = False

        Me.cmdCancelar.Enabled = False

    End Sub
    Sub DeshabilitarBotones()
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
    End Sub
    Sub Mensaje(ByVal mensaje_desplegar As String)
        Dim Mens As String
        Mens = mensaje_desplegar
        ' The text "0" means nothing to show, so a caller can pass a status result straight
        ' through. Any other text is shown in a popup that appears on its own, fades at speed 25
        ' and hides itself.
        If Mens <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Sub VerificarDatos()
        ' ds is replaced by a fresh load for the current company only on the first call after
        ' CargarDatos was set.
        If CargarDatos = True Then
            ds.Clear()
            ds = sentClientes.DsRecorrerCodigo(EmpCodigo)
            CargarDatos = False
        End If

    End Sub
    ''' <summary>
    ''' Bindings are removed first, so the cleared text is not overwritten from a bound source.
    ''' TextBox5 then shows the NUMCLIENTE of the company's highest CODCLIENTE as a reference. A
    ''' TxtConta1.Tag of 0 means no ledger account chosen, and txtCodCliente is hidden because it
    ''' only receives the saved key.
    ''' </summary>
    Sub Limpiar()

        Me.txtCodCliente.DataBindings.Clear()
        Me.txtNumCliente.DataBindings.Clear()
        Me.txtNombre.DataBindings.Clear()
        Me.txtApellido.DataBindings.Clear()
        Me.txtCI.DataBindings.Clear()
        Me.txtRUC.DataBindings.Clear()
        Me.lblPlanCuenta.DataBindings.Clear()

        Me.txtCodCliente.Text = ""
        Me.txtNombre.Text = ""
        Me.txtApellido.Text = ""
        Me.txtCelular.Text = ""
        Me.txtEmail.Text = ""
        Me.lblPlanCuenta.Text = ""

        Dim MaxCodCliente As Long
        ' The table argument carries its own WHERE clause, so the maximum is taken within the
        ' current company only.
        MaxCodCliente = sentFuncion.Maximo("CODCLIENTE", "CLIENTES WHERE CODEMPRESA = " & EmpCodigo & "")
        Me.TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MaxCodCliente, EmpCodigo)

        Me.TxtConta1.Tag = 0
        Me.TxtConta1.Reset = True
        Me.txtCodCliente.Visible = False

    End Sub
    Sub Texto()
        Me.Label1.Text = "Código"
        Me.Label2.Text = "Nombre"
        Me.Label3.Text = "Apellido/Razón Social"
        Me.Label20.Text = "Cédula"
        Me.Label21.Text = "R.U.C."

        ' Grabar compares this exact caption, and the "&Grabar Mod." set on a found customer, to
        ' decide whether to save, so changing the text here changes saving too.
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"

        Tool.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
    End Sub
    ''' <summary>
    ''' Builds today's date as a two-digit day, two-digit month and four-digit year separated by
    ''' slashes, regardless of the system date format.
    ''' </summary>
    Private Function funFecha() As String

        Dim dia, anho As String
        dia = Format(Now, "dd")
        dia = dia & "/" & Format(Now, "MM")
        dia = dia & "/" & Format(Now, "yyyy")
        Return dia

    End Function

    ''' <summary>
    ''' Order matters: controls are styled and captioned before Limpiar fills the fields, and
    ''' Configuraciones runs last so the stored window state and colours override the designer
    ''' defaults.
    ''' </summary>
    Private Sub Cliente_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()

        Configuraciones()
        Me.txtNumCliente.Focus()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Public Sub Grabar()
        Dim m As VentasPuntoCopia
        ' The owner must be a VentasPuntoCopia; its popup, Mensaje and txtCliente receive the
        ' outcome, so opening this form without that owner makes the result lines throw.
        m = Me.Owner

        ' Checks run in order: number, then surname, then at least one of ID card or tax number.
        ' The first failure shows a message, focuses that field and leaves the form open without
        ' saving.
        If Me.txtNumCliente.Text.Trim = "" Then
            Mensaje("Ingrese un Código")
            Me.txtNumCliente.Focus()
        ElseIf Me.txtApellido.Text.Trim = "" Then
            Mensaje("Ingrese un Apellido")
            Me.txtApellido.Focus()
        Else
            If Me.txtCI.Text.Trim = "" And Me.txtRUC.Text.Trim = "" Then
                Mensaje("Ingrese el Numero de Cédula o el Registro Unico del Contribuyente")
                If Me.txtCI.Text = "" Then
                    Me.txtCI.Focus()
                ElseIf Me.txtRUC.Text = "" Then
                    Me.txtRUC.Focus()
                End If
            Else
                Dim CodFecha As String

                ' A lookup failure shows its message and stops the save.
                Try
                    ' Defaults for a counter customer: the zone of the current branch, seller
                    ' number 1, collector number 1 and customer type number 2. Each is resolved to
                    ' its internal code within the current company.
                    codZona = sentFuncion.Validar_Tabla("CODZONA", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
                    codVendedor = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", "1", EmpCodigo)
                    codCobrador = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", "1", EmpCodigo)
                    codTipoCliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", "2", EmpCodigo)
                Catch ex As Exception
                    Mensaje(ex.Message)
                    Exit Sub
                End Try

                ' Registration date in the machine's short date format.
                CodFecha = Now.ToShortDateString
                Dim k As Integer
                k = 0
                ' Saving happens only with one of the two known captions; with any other caption
                ' no call is made and txtCodCliente keeps its cleared value.
                If Me.cmdGrabar.Text = "&Grabar" Or Me.cmdGrabar.Text = "&Grabar Mod." Then
                    ' A new customer is inserted with empty or zero defaults for the fields this
                    ' form lacks. An existing one is updated by CodClienteNuevo, with TextBox5.Tag
                    ' passed along.
                    If SiExiste = 0 Then

                        txtCodCliente.Text = sentClientes.Insertar(Me.txtNumCliente.Text.Trim, Me.txtNombre.Text.Trim, Me.txtApellido.Text.Trim, UsuCodigo, EmpCodigo, Me.TxtConta1.Tag, codZona, codCobrador, codVendedor, codTipoCliente, Me.txtCI.Text.Trim, Me.txtRUC.Text.Trim, txtCelular.Text, "", "", "", "", Me.txtEmail.Text, "", 0, CodFecha, 0, "", 0, "", "NULL", "NULL", "NULL", "NULL", "NULL", "NULL", 0)

                        m.WinPopup1.BringToFront()
                        ' The returned key is stored as text and compared with 0 through implicit
                        ' numeric conversion; a positive key means the row was written.
                        If txtCodCliente.Text > 0 Then
                            m.Mensaje("Registro guardado correctamente")
                            DialogResult = System.Windows.Forms.DialogResult.OK
                        Else
                            m.Mensaje("El registro no se ha guardado")
                            DialogResult = System.Windows.Forms.DialogResult.Cancel
                        End If
                        ' The typed number is copied to the owner's customer field whether or not
                        ' the insert succeeded.
                        m.txtCliente.Text = Me.txtNumCliente.Text
                    Else

                        ' ModificarNUEVO's result goes through the same positive-key check as an
                        ' insert.
                        txtCodCliente.Text = sentClientes.ModificarNUEVO(CodClienteNuevo, Me.txtNumCliente.Text.Trim, Me.txtNombre.Text.Trim, Me.txtApellido.Text.Trim, UsuCodigo, EmpCodigo, Me.TxtConta1.Tag, TextBox5.Tag, Me.txtCI.Text.Trim, Me.txtRUC.Text.Trim, Me.txtCelular.Text.Trim, Me.txtCelular.Text.Trim, Me.txtEmail.Text.Trim)
                        m.WinPopup1.BringToFront()
                        If txtCodCliente.Text > 0 Then
                            m.Mensaje("Registro modificado correctamente")
                            DialogResult = System.Windows.Forms.DialogResult.OK
                        Else
                            m.Mensaje("El registro no se ha modificado")
                            DialogResult = System.Windows.Forms.DialogResult.Cancel
                        End If
                        m.txtCliente.Text = Me.txtNumCliente.Text

                    End If
                End If
                ' Gives a second report on this form's own popup and sets DialogResult again from
                ' the same key, then closes, so ShowDialog returns OK only for a positive key.
                If txtCodCliente.Text > 0 Then
                    Mensaje("Registro guardado correctamente")
                    DialogResult = System.Windows.Forms.DialogResult.OK
                Else
                    Mensaje("El registro no se ha guardado")
                    DialogResult = System.Windows.Forms.DialogResult.Cancel
                End If

                Close()
            End If
        End If
    End Sub 'Grabar

    '-----------------------------------------------
    '   19.02.2007
    '   Cancela las operaciones en curso
    '-----------------------------------------------
    Public Sub Cancelar()
        ' The fields are cleared before the dialog closes with Cancel, so the owner reads nothing
        ' from them.
        Limpiar()
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    '----------------------------------------------------------------
    '   19.02.2007
    '   Evento del formularios que captura la tecla ESC
    '----------------------------------------------------------------
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Codigo_Tecla As Short   'Codigo de la tecla del evento
        'Pasar el caracter a numerico
        Codigo_Tecla = Asc(e.KeyChar)
        'ESC   Cancelar
        If Codigo_Tecla = 27 Then
            Close()
        End If

    End Sub


    ''' <summary>
    ''' Any character not found in StringCadena is swallowed by setting Handled. Enter and the
    ''' asterisk are checked only after that filter, so they work only if StringCadena contains
    ''' them. For example, if '*' (42) is missing, Codigo_Tecla becomes 0 and the search never
    ''' opens.
    ''' </summary>
    Private Sub Textbox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumCliente.KeyPress
        Dim Wcad As String
        Dim Codigo_Tecla As Short   'Codigo de la tecla del evento
        'Pasar el caracter a numerico
        Codigo_Tecla = Asc(e.KeyChar)
        'Verificar si el caracter pulsado esta en la cadena
        Wcad = Chr(Codigo_Tecla)
        If InStr(StringCadena, Wcad) = 0 Then
            'No esta en la cadena eliminar caracter
            Codigo_Tecla = 0
        Else
            'ENTER
            If Codigo_Tecla = 13 Then
                Me.txtNombre.Focus()
            End If
        End If

        If Codigo_Tecla = 0 Then
            e.Handled = True
        End If

        Dim codBuscar, Dato As String
        ' The search is offered only while the number is editable; TextBox2_Validated makes the
        ' field read-only once an existing customer is loaded.
        If Codigo_Tecla = 42 And Me.txtNumCliente.ReadOnly = False Then
            MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "")

            ' A chosen key of 0 means the search was left without a choice, so the field and label
            ' are emptied. Otherwise the key goes to Tag, its number to the field and the
            ' customer's full name to lblPlanCuenta.
            If MdBuscador.Campo_clave_tablas = 0 Then
                Me.txtNumCliente.Tag = 0
                Me.txtNumCliente.Text = ""
                Me.lblPlanCuenta.Text = ""
            Else
                Me.txtNumCliente.Tag = MdBuscador.Campo_clave_tablas
                Me.txtNumCliente.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                Me.lblPlanCuenta.Text = sentFuncion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            Codigo_Tecla = 0
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same filter as the number field. Enter moves through the chain number, name, surname, ID
    ''' card, tax number, account, phone, email and save button, one field per handler.
    ''' </summary>
    Private Sub Textbox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNombre.KeyPress
        Dim Wcad As String
        Dim Codigo_Tecla As Short   'Codigo de la tecla del evento
        'Pasar el caracter a numerico
        Codigo_Tecla = Asc(e.KeyChar)
        'Verificar si el caracter pulsado esta en la cadena
        Wcad = Chr(Codigo_Tecla)

        If InStr(StringCadena, Wcad) = 0 Then
            'No esta en la cadena eliminar caracter
            Codigo_Tecla = 0
        Else
            'ENTER
            If Codigo_Tecla = 13 Then
                Me.txtApellido.Focus()
            End If
        End If

        If Codigo_Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same filter; Enter moves on to the ID card.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtApellido.KeyPress
        Dim Wcad As String
        Dim Codigo_Tecla As Short   'Codigo de la tecla del evento
        'Pasar el caracter a numerico
        Codigo_Tecla = Asc(e.KeyChar)
        'Verificar si el caracter pulsado esta en la cadena
        Wcad = Chr(Codigo_Tecla)

        If InStr(StringCadena, Wcad) = 0 Then
            'No esta en la cadena eliminar caracter
            Codigo_Tecla = 0
        Else
            'ENTER
            If Codigo_Tecla = 13 Then
                Me.txtCI.Focus()
            End If
        End If

        If Codigo_Tecla = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Same filter; Enter moves on to the tax number.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCI.KeyPress
        Dim Wcad As String
        Dim Codigo_Tecla As Short   'Codigo de la tecla del evento
        'Pasar el caracter a numerico
        Codigo_Tecla = Asc(e.KeyChar)
        'Verificar si el caracter pulsado esta en la cadena
        Wcad = Chr(Codigo_Tecla)

        If InStr(StringCadena, Wcad) = 0 Then
            'No esta en la cadena eliminar caracter
            Codigo_Tecla = 0
        Else
            'ENTER
            If Codigo_Tecla = 13 Then
                Me.txtRUC.Focus()
            End If
        End If

        If Codigo_Tecla = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Same filter; Enter moves on to the ledger account control.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRUC.KeyPress
        Dim Wcad As String
        Dim Codigo_Tecla As Short   'Codigo de la tecla del evento
        'Pasar el caracter a numerico
        Codigo_Tecla = Asc(e.KeyChar)
        'Verificar si el caracter pulsado esta en la cadena
        Wcad = Chr(Codigo_Tecla)

        If InStr(StringCadena, Wcad) = 0 Then
            'No esta en la cadena eliminar caracter
            Codigo_Tecla = 0
        Else
            'ENTER
            If Codigo_Tecla = 13 Then
                Me.TxtConta1.Focus()
            End If
        End If

        If Codigo_Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Switches the form between insert and modify mode. Validar_Tabla returns the CODCLIENTE for
    ''' this number within the company, and a positive value loads that customer and marks the form
    ''' as modifying it.
    ''' </summary>
    Public Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumCliente.Validated
        If Me.txtNumCliente.Text.Trim <> "" Then

            Dim num As Integer

            num = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", Me.txtNumCliente.Text.Trim, EmpCodigo)
            If num > 0 Then
                Dim tBD As System.Data.DataTable
                Dim SqlBd As String

                Me.cmdGrabar.Text = "&Grabar Mod."

                SiExiste = 1
                CodClienteNuevo = num


                SqlBd = ""

                ' ISNULL turns missing columns into empty strings, because assigning DBNull to
                ' Text would throw. A customer without a matching account row gets 0 as its
                ' account number through the LEFT JOIN. num is an Integer, so only digits are
                ' joined into the SQL.
                SqlBd = "SELECT ISNULL(RTRIM(C.NOMBRE),'') AS NOMBRE, ISNULL(RTRIM(C.APELLIDO),'') AS APELLIDO, ISNULL(RTRIM(C.NUMCEDULA),'') AS NUMCEDULA," + vbCrLf + _
                                     "ISNULL(RTRIM(C.RUC),'') AS RUC, ISNULL(RTRIM(C.CELULAR),'') AS CELULAR, ISNULL(RTRIM(C.EMAIL),'') AS EMAIL, " + vbCrLf + _
                                     "ISNULL(C.CODPLANCUENTA, 0) AS CODPLANCUENTA, ISNULL(RTRIM(PC.NUMPLANCUENTA), 0) AS NUMPLANCUENTA," + vbCrLf + _
                                     "ISNULL(RTRIM(PC.DESPLANCUENTA), '') AS DESPLANCUENTA" + vbCrLf + _
                                     "FROM CLIENTES C" + vbCrLf + _
                                     "LEFT JOIN PLANCUENTAS PC ON C.CODPLANCUENTA = PC.CODPLANCUENTA" + vbCrLf + _
                                     "WHERE CODCLIENTE = " & num

                tBD = sentFuncion.CargarDataTable(SqlBd)
                If tBD.Rows.Count <> 0 Then

                    Me.txtNombre.Text = tBD.Rows(0).Item("NOMBRE")
                    Me.txtApellido.Text = tBD.Rows(0).Item("APELLIDO")
                    Me.txtCI.Text = tBD.Rows(0).Item("NUMCEDULA")
                    Me.txtRUC.Text = tBD.Rows(0).Item("RUC")
                    Me.txtCelular.Text = tBD.Rows(0).Item("CELULAR")
                    Me.txtEmail.Text = tBD.Rows(0).Item("EMAIL")

                    Me.TxtConta1.Tag = tBD.Rows(0).Item("CODPLANCUENTA")
                    Me.TxtConta1.Text = tBD.Rows(0).Item("NUMPLANCUENTA")
                    Me.lblPlanCuenta.Text = tBD.Rows(0).Item("DESPLANCUENTA")

                    ' A Cuenta of 0 means the loaded account is empty, so the control resets its
                    ' mask instead of showing the text.
                    If Me.TxtConta1.Cuenta = 0 Then
                        Me.TxtConta1.Reset = True
                    Else
                        Me.TxtConta1.SetText(Me.TxtConta1.Text)
                    End If

                    ' Read-only keeps the number fixed for the update and also blocks the '*'
                    ' search.
                    Me.txtNumCliente.ReadOnly = True
                    Me.txtNombre.Focus()
                Else
                    ' If the key existed but the detail query returned no row, the form falls back
                    ' to insert mode.
                    Me.cmdGrabar.Text = "&Grabar"
                    SiExiste = 0
                    Me.txtNombre.Focus()
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' The Up and Down arrows walk the same field chain as Enter, in both directions. Up from the
    ''' number goes to the tax number, and Down from the email returns to the number.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.txtRUC.Focus()
            Case Keys.Down
                Me.txtNombre.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNombre.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.txtNumCliente.Focus()
            Case Keys.Down
                Me.txtApellido.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtApellido.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.txtNombre.Focus()
            Case Keys.Down
                Me.txtCI.Focus()
        End Select
    End Sub


    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCI.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.txtApellido.Focus()
            Case Keys.Down
                Me.txtRUC.Focus()
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRUC.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.txtCI.Focus()
            Case Keys.Down
                Me.TxtConta1.Focus()
        End Select
    End Sub

#Region " SeleccionaTexto "
    '-----------------------------------------------------------------------
    '   06.02.2007
    '   Selecciona el contenido de texto al entrar en un objeto texbox 
    '-----------------------------------------------------------------------
    Private Sub SeleccionaTexto(ByRef textbox As System.Windows.Forms.TextBox)

        'Seleccionar todo
        textbox.SelectionStart = 0
        'Con la siguiente linea podemos seleccionar el numero de letras
        textbox.SelectionLength = Len(textbox.Text)
        'Ponemos el foco en el Textbox en el que estamos
        textbox.Focus()
    End Sub
#End Region
    ''' <summary>
    ''' Enter goes to the phone field, and '*' opens the account search and is swallowed. Unlike the
    ''' text fields, this control has no character filter.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim Codigo_Tecla As Short
        Codigo_Tecla = Asc(e.KeyChar)
        If Codigo_Tecla = 13 Then
            Me.txtCelular.Focus()

        End If

        If Codigo_Tecla = 42 Then
            Dim DsCuenta As New DataSet

            BuscarCodigoCuenta()
            e.Handled = True

        End If
        If Codigo_Tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Loads the company's ledger accounts into the search dialog and shows it modally. On OK, the
    ''' chosen code goes to TxtConta1.Tag through Val, so a non-numeric code becomes 0 (Val("12x")
    ''' is 12 and Val("") is 0), and the chosen number is shown. The dialog is disposed because
    ''' ShowDialog leaves it alive.
    ''' </summary>
    Sub BuscarCodigoCuenta()
        Dim buscarCodigo As New stock.BuscarCuenta
        Dim sentFuncion As New Funcion.Funcion
        With buscarCodigo
            .Text = "BuscarCodigo cuenta contable"
        End With

        With buscarCodigo
            .Cargar_Datos(sentFuncion.BuscarCuenta(EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))

        End With
        Dim t As Long
        buscarCodigo.ShowDialog()

        If buscarCodigo.DialogResult = System.Windows.Forms.DialogResult.OK Then

            Dim Resultado As parametros
            Resultado = buscarCodigo.ResultadoBusqueda
            Me.TxtConta1.Tag = Val(Resultado.CodBuscarCuenta)
            Me.TxtConta1.SetText(Resultado.NumBuscarCuenta)



        End If

        buscarCodigo.Dispose()


    End Sub
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.txtRUC.Focus()
            Case Keys.Down
                Me.txtCelular.Focus()


        End Select
    End Sub
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        ' The description label is cleared first, so an empty or rejected account never leaves an
        ' old description behind.
        Me.lblPlanCuenta.Text = ""
        ' "0" means no account was typed; that is allowed and skips the lookup.
        If Me.TxtConta1.Cuenta = "0" Then
            Exit Sub
        End If
        Dim tmp As Long
        tmp = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", Me.TxtConta1.Cuenta, EmpCodigo)
        ' An unknown number is rejected: the control is emptied and its mask reapplied, and focus
        ' returns so the user must enter another account or leave it empty.
        If tmp = 0 Then
            Mensaje("La cuenta contable no existe, ingrese otra")
            Me.TxtConta1.Cuenta = "0"
            Me.TxtConta1.Text = ""
            Me.TxtConta1.Mask = Me.TxtConta1.Mask
            Me.TxtConta1.Focus()

        Else
            Me.lblPlanCuenta.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", tmp.ToString, EmpCodigo)
            ' The resolved code is put in Tag, and Grabar sends it as the customer's account.
            Me.TxtConta1.Tag = tmp

        End If


    End Sub

    Private Sub TxtConta1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCelular.TextChanged

    End Sub

    ''' <summary>
    ''' Arrow navigation for the phone field: Up goes to the account, Down goes to the email.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCelular.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.TxtConta1.Focus()
            Case Keys.Down
                Me.txtEmail.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Same character filter as the other text fields; Enter goes to the email.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCelular.KeyPress
        Dim Wcad As String
        Dim Codigo_Tecla As Short   'Codigo de la tecla del evento
        'Pasar el caracter a numerico
        Codigo_Tecla = Asc(e.KeyChar)
        'Verificar si el caracter pulsado esta en la cadena
        Wcad = Chr(Codigo_Tecla)

        If InStr(StringCadena, Wcad) = 0 Then
            'No esta en la cadena eliminar caracter
            Codigo_Tecla = 0
        Else
            'ENTER
            If Codigo_Tecla = 13 Then
                Me.txtEmail.Focus()
            End If
        End If

        If Codigo_Tecla = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.TextChanged

    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.txtCelular.Focus()
            Case Keys.Down
                Me.txtNumCliente.Focus()
        End Select

    End Sub

    ''' <summary>
    ''' Same filter; Enter moves focus to the save button, ending the chain.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmail.KeyPress
        Dim Wcad As String
        Dim Codigo_Tecla As Short   'Codigo de la tecla del evento
        'Pasar el caracter a numerico
        Codigo_Tecla = Asc(e.KeyChar)
        'Verificar si el caracter pulsado esta en la cadena
        Wcad = Chr(Codigo_Tecla)
        If InStr(StringCadena, Wcad) = 0 Then
            'No esta en la cadena eliminar caracter
            Codigo_Tecla = 0
        Else
            'ENTER
            If Codigo_Tecla = 13 Then
                Me.cmdGrabar.Focus()
            End If
        End If

        If Codigo_Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Skips the call when the ID card is empty or "0". Otherwise it hands the tax number, ID card
    ''' and surname text boxes themselves, plus this form's popup, to consultarucnuevo.
    ''' </summary>
    Private Sub txtCI_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCI.Validated
        Dim wsS As New FacturacionElectronica.Ws
        If txtCI.Text.Trim <> "" And txtCI.Text.Trim <> "0" Then
            wsS.consultarucnuevo(Me.txtRUC, Me.txtCI, Me.txtApellido, Me.WinPopup1, 0)
        End If

    End Sub


    Private Sub txtEmail_Validated(sender As Object, e As EventArgs) Handles txtEmail.Validated
        ' An empty email is allowed. A non-empty one that fails IsValidEmail is cleared and gets
        ' focus again, so only a valid address or nothing reaches Grabar.
        If Me.txtEmail.Text.Trim <> "" Then
            If sentFuncion.IsValidEmail(Me.txtEmail.Text.Trim) = False Then
                Me.Mensaje("Correo electrónico no válido, favor verifique")
                Me.txtEmail.Text = ""
                Me.txtEmail.Focus()
            Else

            End If
        Else

        End If
    End Sub
End Class
End Namespace

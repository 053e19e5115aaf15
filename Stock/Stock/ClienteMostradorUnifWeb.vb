' Shows a form for entering or editing one client of the current company and saving it through
' SentClientes.Clientes. Typing a client number and leaving the field looks that number up; a
' match loads the stored record, locks the number and puts the form in modify mode through
' SiExiste, CodClienteNuevo and the caption of cmdGrabar. Grabar checks the required fields,
' resolves the zone, vendor, collector and client type codes, then inserts or modifies, reports to
' the owner form and closes. Window state and gradient colours are read from ElriVo.xml on load
' and written back on closing. Key handlers filter characters, move focus between fields in a
' fixed chain and open search dialogs on the asterisk key.
Imports Funcion.Funcion
Imports SentClientes
Imports Funcion.Sistema
Imports System.Xml
Imports System.IO
Imports System.ComponentModel
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports FacturacionElectronica
Namespace stock
Partial Public Class ClienteMostradorUnifWeb
    Inherits System.Windows.Forms.Form
    Private estado As Integer = 0
    Private sentFuncion As New Funcion.Funcion
    Dim objClientes As New SentClientes.Clientes
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' While True, VerificarDatos reloads ds; it is set to False after the first load and nothing
    ''' here sets it back, so only the first call queries.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    Dim ds As New DataTable
    Dim DsMover As New DataSet
    Dim codPlanCuenta, codZona, codCobrador, codVendedor, codTipoCliente As String
    ''' <summary>
    ''' Colour names kept by ColorChanged and written to ElriVo.xml in Clientes_Closing; they change
    ''' only when a colour control raises ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim codigo_contable As String
    Dim temp_Cuenta As String
    Dim TextoCuenta1 As String
    Dim CargarUltimo As Integer = 0
    ''' <summary>
    ''' 0 means Grabar inserts a new client, 1 means it modifies CodClienteNuevo; TextBox2_Validated
    ''' sets it after looking up the typed number.
    ''' </summary>
    Dim SiExiste As Integer = 0
    ''' <summary>
    ''' CODCLIENTE of the client found by TextBox2_Validated, passed as the key to
    ''' ModificarNUEVOUnifWeb.
    ''' </summary>
    Dim CodClienteNuevo As Integer

#Region "form General"
    ''' <summary>
    ''' Repaints so the gradient uses the new colours, then keeps both colour names for saving on
    ''' close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim paintBrush As Brush = Nothing

        Try
            ' Any exception here, such as one raised for a zero-sized client area, is swallowed,
            ' so the background is simply left unpainted for that pass.
            paintBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(paintBrush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' The brush is disposed in Finally so a failed fill does not leak the GDI+ object.
            If Not (paintBrush Is Nothing) Then
                paintBrush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is computed from ClientRectangle, so a full repaint is needed after each resize
    ''' to stretch it over the new size.
    ''' </summary>
    Private Sub Cliente_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The settings are read from ElriVo.xml next to the executing assembly. If the file or its
    ''' configuration/Usuario node is missing, this throws. A value of "1" opens the window
    ''' maximized, and the colours are stored by name.
    ''' </summary>
    Public Sub Configuraciones()

        'Configuracion de la apariencia del formulario
        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = asm.Location
        Dim str As String = ruta
        str = Path.GetDirectoryName(ruta)
        Dim ficheroXml As New System.IO.FileInfo(str + "\ElriVo.xml")
        Dim documento As New XmlDocument()
        documento.Load(ficheroXml.FullName)
        Dim nodo As XmlNode
        ' Walks every child of configuration/Usuario; only "add" elements are examined, and each
        ' one must carry both key and value attributes or the lookup below throws.
        For Each nodo In documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' A value of exactly "1" maximizes; any other value, including an empty one, gives
                ' a normal window.
                If nodo.Attributes.GetNamedItem("key").Value = "ClienteMostrador" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor1" Then
                    ' Colours are stored by name, so the text must be one that Color.FromName
                    ' recognises to give the intended colour.
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the form's state back into the same ElriVo.xml entries that Configuraciones reads, so
    ''' the next opening restores it.
    ''' </summary>
    Private Sub Clientes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim ruta As String = asm.Location
        Dim str As String = ruta
        str = Path.GetDirectoryName(ruta)
        Dim ficheroXml As New System.IO.FileInfo(str + "\ElriVo.xml")
        Dim documento As New XmlDocument()
        documento.Load(ficheroXml.FullName)
        Dim nodo As XmlNode
        For Each nodo In documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "ClienteMostrador" Then
                    ' Only Maximized is stored as "1"; a minimized window is saved as "0" and
                    ' reopens normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "ClienteMostradorColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' Overwrites the whole file; a missing file or a write failure raises out of the Closing
        ' handler.
        documento.Save(ficheroXml.FullName)
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, not controls nested inside them, and attaches
    ''' Salir to each so Escape closes the form from any of them.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Funcion As New Funcion.Funcion
        ' Each font size is the global base size plus a quarter point, e.g. a TAMANO1 of 8 gives
        ' 8.25 points.
        Dim NewSize1 As Single = TAMANO1 + 0.25
        Dim NewSize2 As Single = TAMANO2 + 0.25
        Dim NewSize3 As Single = TAMANO3 + 0.25
        Dim NewSize4 As Single = TAMANO4 + 0.25

        Dim newControl As Control
        For Each newControl In elControl.Controls
            AddHandler newControl.KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Salir)
            ' Types are matched by their simple type name, so a derived control with another class
            ' name gets no font or colour here.
            If newControl.GetType.Name = "TextBox" Or newControl.GetType.Name = "RadioButton" Or newControl.GetType.Name = "TxtConta" Or newControl.GetType.Name = "TxtMoneda" Or newControl.GetType.Name = "ComboBox" Or newControl.GetType.Name = "CheckedListBox" Then
                newControl.Font = New Font("Microsoft Sans Serif", NewSize1, Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The foreground colour is rebuilt from the red, green and blue parts that the
                ' Funcion helpers return for CONCOLOR1; each part must fit in a Byte or the
                ' conversion throws.
                newControl.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(CONCOLOR1), Byte), CType(Funcion.ColorGreen(CONCOLOR1), Byte), CType(Funcion.ColorBlue(CONCOLOR1), Byte))
            End If
            If newControl.GetType.Name = "Label" Or newControl.GetType.Name = "GroupBox" Then
                newControl.Font = New Font("Microsoft Sans Serif", NewSize2, Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                newControl.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(CONCOLOR2), Byte), CType(Funcion.ColorGreen(CONCOLOR2), Byte), CType(Funcion.ColorBlue(CONCOLOR2), Byte))
            End If
            If newControl.GetType.Name = "CheckBox" Or newControl.GetType.Name = "FlatCheckBox" Then
                newControl.Font = New Font("Microsoft Sans Serif", NewSize1, Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                newControl.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(CONCOLOR4), Byte), CType(Funcion.ColorGreen(CONCOLOR4), Byte), CType(Funcion.ColorBlue(CONCOLOR4), Byte))
            End If
            If newControl.GetType.Name = "Button" Then
                newControl.Font = New Font("Microsoft Sans Serif", NewSize3, Drawing.FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                newControl.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(CONCOLOR3), Byte), CType(Funcion.ColorGreen(CONCOLOR3), Byte), CType(Funcion.ColorBlue(CONCOLOR3), Byte))
            End If
        Next
    End Sub
    Public Sub HabilitarBotones()
        Me.cmdGrabar.Enabled = False
        Me.cmdCancelar.Enabled = False
    End Sub
    Public Sub DeshabilitarBotones()
        Me.cmdGrabar.Enabled = True
        Me.cmdCancelar.Enabled = True
    End Sub
    ''' <summary>
    ''' The string "0" is treated as "no message" and shows nothing; any other text pops up in
    ''' WinPopup1 and hides itself.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub
    Public Sub VerificarDatos()
        If CargarDatos Then
            Me.ds.Clear()
            Me.ds = objClientes.DsRecorrerCodigo(EmpCodigo)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Data bindings are cleared before the text is blanked so the bound sources cannot write
    ''' values back into the boxes; txtCI, txtRUC, txtDireccion, txtNroCasa and txtCiudadSet keep
    ''' whatever text they had.
    ''' </summary>
    Public Sub Limpiar()
        txtCodCliente.DataBindings.Clear()
        txtNumCliente.DataBindings.Clear()
        txtNombre.DataBindings.Clear()
        txtApellido.DataBindings.Clear()
        txtCI.DataBindings.Clear()
        txtRUC.DataBindings.Clear()
        lblPlanCuenta.DataBindings.Clear()
        txtCodCliente.Text = ""
        txtNombre.Text = ""
        txtApellido.Text = ""
        txtCelular.Text = ""
        txtEmail.Text = ""
        lblPlanCuenta.Text = ""
        Dim codigo As Long

        ' Takes the CODCLIENTE that Maximo returns for this company and shows that client's
        ' NUMCLIENTE in TextBox5 for reference.
        codigo = sentFuncion.Maximo("CODCLIENTE", "CLIENTES WHERE CODEMPRESA = " & EmpCodigo & "")
        TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", codigo, EmpCodigo)

        ' A Tag of 0 marks that no accounting account is chosen; Grabar passes this Tag as the
        ' account code.
        TxtConta1.Tag = 0
        TxtConta1.Reset = True
        ' txtCodCliente stays hidden; it only receives the key that Insert or
        ' ModificarNUEVOUnifWeb returns.
        Me.txtCodCliente.Visible = False
    End Sub
    Public Sub Texto()
        Label1.Text = "Código"
        Label2.Text = "Nombre"
        Label3.Text = "Apellido/Razón Social"
        Label20.Text = "Cédula"
        Label21.Text = "R.U.C."
        ' Grabar compares this exact caption, including the ampersand, to decide whether to save,
        ' so changing it here also changes whether saving happens.
        cmdGrabar.Text = "&Grabar"
        cmdCancelar.Text = "&Cancelar"
        Tool.SetToolTip(Me.cmdGrabar, "Graba los datos introducidos")
        Tool.SetToolTip(Me.cmdCancelar, "Cancela la acción actual")
    End Sub
    ''' <summary>
    ''' Builds the current date as day, month and year, each zero-padded and separated by slashes.
    ''' </summary>
    Private Function funFecha() As String
        Dim str As String = Format(Now, "dd")
        str &= "/" & Format(Now(), "MM")
        str &= "/" & Format(Now(), "yyyy")
        Return str
    End Function
#End Region
#Region "Controles y Util del Form"
    ''' <summary>
    ''' Styling runs first, then captions, clearing and the saved window settings; the city Tag is
    ''' reset to 0 so Grabar treats the city as not chosen.
    ''' </summary>
    Private Sub Cliente_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Texto()
        Limpiar()
        Configuraciones()
        txtCiudadSet.Tag = 0
        Me.txtNumCliente.Focus()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    ''' <summary>
    ''' Validates in order (number, surname, then at least one of cédula or RUC), stopping at the
    ''' first failure with a message and focus on that field.
    ''' </summary>
    Public Sub Grabar()
        Dim fecha As String
        Dim punterocontrol As Object
        ' The owner is used late-bound, so the form must be shown with an owner exposing
        ' WinPopup1, Mensaje and txtCliente, or the calls below fail at run time.
        punterocontrol = Me.Owner
        If txtNumCliente.Text.Trim = "" Then
            Mensaje("Ingrese un Código")
            txtNumCliente.Focus()
        ElseIf txtApellido.Text.Trim = "" Then
            Mensaje("Ingrese un Apellido")
            txtApellido.Focus()
        ElseIf txtCI.Text.Trim = "" And txtRUC.Text.Trim = "" Then
            Mensaje("Ingrese el Numero de Cédula o el Registro Unico del Contribuyente")
            If txtCI.Text = "" Then
                txtCI.Focus()
            ElseIf txtRUC.Text = "" Then
                txtRUC.Focus()
            End If
        Else
            ' The city becomes required only when a house number was typed; it counts as missing
            ' if its Tag is 0 or its text is empty.
            If txtNroCasa.Text.Trim <> "" Then
                If txtCiudadSet.Tag = 0 Or txtCiudadSet.Text = "" Then
                    Mensaje("Debe ingresar una ciudad")
                    txtCiudadSet.Focus()
                    Exit Sub
                End If
            End If

            ' A lookup failure shows its message and stops the save.
            Try

                ' Fixed vendor, collector and client-type numbers are converted to this company's
                ' internal codes; the zone comes from the current branch in SucCodigo.
                Dim SNumVend, SNumCob, SNumTipoCliente As String
                SNumVend = "1"
                SNumCob = "1"
                SNumTipoCliente = "2"

                codZona = sentFuncion.Validar_Tabla("CODZONA", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
                codVendedor = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", SNumVend, EmpCodigo)
                codCobrador = sentFuncion.Validar_Tabla("CODCOBRADOR", "COBRADOR", "NUMCOBRADOR", SNumCob, EmpCodigo)
                codTipoCliente = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "NUMTIPOCLIENTE", SNumTipoCliente, EmpCodigo)

            Catch sqlex As Exception
                Mensaje(sqlex.Message)
                Exit Sub
            End Try
            fecha = Now.ToShortDateString

            ' Saving happens only while the caption is one of the two set in this file; with any
            ' other caption the code skips to the result check below.
            If (cmdGrabar.Text = "&Grabar" Or cmdGrabar.Text = "&Grabar Mod.") Then
                If SiExiste = 0 Then
                    ' The returned key lands in txtCodCliente; the literal "NULL", zero and empty
                    ' arguments fill the remaining columns Insert expects.
                    txtCodCliente.Text = objClientes.Insertar(txtNumCliente.Text.Trim, txtNombre.Text.Trim, txtApellido.Text.Trim, UsuCodigo, EmpCodigo, TxtConta1.Tag, codZona, codCobrador, codVendedor, codTipoCliente, txtCI.Text.Trim, txtRUC.Text.Trim, txtCelular.Text, "", "", txtDireccion.Text.Trim, "", txtEmail.Text, "", 0, fecha, 0, "", 0, "", txtNroCasa.Text.Trim, txtCiudadSet.Tag, "NULL", "NULL", "NULL", "NULL", 0)
                    punterocontrol.WinPopup1.BringToFront()
                    ' The returned key is compared as a number; a positive key counts as success
                    ' and sets DialogResult to OK, anything else to Cancel.
                    If txtCodCliente.Text > 0 Then
                        punterocontrol.Mensaje("Registro guardado correctamente")
                        DialogResult = DialogResult.OK
                    Else
                        punterocontrol.Mensaje("El registro no se ha guardado")
                        DialogResult = DialogResult.Cancel
                    End If
                    ' The typed number is copied into the owner's txtCliente whether or not the
                    ' insert succeeded.
                    punterocontrol.txtCliente.Text = txtNumCliente.Text
                Else
                    ' Modify mode sends the key found in TextBox2_Validated together with the
                    ' edited fields and the account and city Tags.
                    txtCodCliente.Text = objClientes.ModificarNUEVOUnifWeb(CodClienteNuevo, txtNumCliente.Text.Trim, txtNombre.Text.Trim, txtApellido.Text.Trim, UsuCodigo, EmpCodigo, TxtConta1.Tag, TextBox5.Tag, txtCI.Text.Trim, txtRUC.Text.Trim, txtDireccion.Text.Trim, txtCelular.Text.Trim, txtEmail.Text.Trim, txtNroCasa.Text.Trim, txtCiudadSet.Tag)
                    punterocontrol.WinPopup1.BringToFront()
                    If txtCodCliente.Text > 0 Then
                        punterocontrol.Mensaje("Registro modificado correctamente")
                        DialogResult = DialogResult.OK
                    Else
                        punterocontrol.Mensaje("El registro no se ha modificado")
                        DialogResult = DialogResult.Cancel
                    End If
                    punterocontrol.txtCliente.Text = txtNumCliente.Text
                End If
            End If
            ' The same positive-key rule decides the final DialogResult before the form closes, so
            ' a caller of ShowDialog sees OK only after a successful save.
            If txtCodCliente.Text > 0 Then
                Mensaje("Registro guardado correctamente")
                DialogResult = DialogResult.OK
            Else
                Mensaje("El registro no se ha guardado")
                DialogResult = DialogResult.Cancel
            End If
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Clears the form and closes with Cancel, so the caller knows nothing was saved.
    ''' </summary>
    Public Sub Cancelar()
        Limpiar()
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Attached to every direct child by AsignarEventos; character 27 (Escape) closes the form
    ''' without saving.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Characters absent from StringCadena are swallowed; because the Enter and asterisk checks
    ''' come after this filter, they work only if StringCadena contains those characters.
    ''' </summary>
    Private Sub Textbox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumCliente.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                txtNombre.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' Character 42 (asterisk) opens the client search, but only while the number is still
        ' editable; the chosen key comes back in campo_clave_tablas, and 0 means nothing was
        ' picked.
        If KeyAscii = 42 And Not txtNumCliente.ReadOnly Then
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+ ' '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "RUC", "Ruc", "", "", "", "", "", "")
            If campo_clave_tablas = 0 Then
                txtNumCliente.Tag = 0
                txtNumCliente.Text = ""
                lblPlanCuenta.Text = ""
            Else
                txtNumCliente.Tag = campo_clave_tablas
                txtNumCliente.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                ' Here lblPlanCuenta shows the chosen client's full name rather than an account
                ' description.
                lblPlanCuenta.Text = sentFuncion.Descripcion_Tabla("RTRIM(NOMBRE)+'  '+RTRIM(APELLIDO)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
            End If
            KeyAscii = 0
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter as the number field; Enter moves on along the chain number, name, surname,
    ''' cédula, RUC, address, house number, city, account, mobile, e-mail, then the save button.
    ''' </summary>
    Private Sub Textbox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNombre.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                txtApellido.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtApellido.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                txtCI.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCI.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                txtRUC.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRUC.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                txtDireccion.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the number field; a known number switches the form to modify mode and
    ''' loads the stored record, an unknown one leaves insert mode unchanged.
    ''' </summary>
    Public Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumCliente.Validated
        If Me.txtNumCliente.Text.Trim <> "" Then
            Dim codigo As Integer
            ' A result above 0 is treated as an existing client for this company.
            codigo = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", txtNumCliente.Text.Trim, EmpCodigo)
            If codigo > 0 Then

                cmdGrabar.Text = "&Grabar Mod."
                SiExiste = 1
                CodClienteNuevo = codigo

                Dim dtPlanCuenta As DataTable
                Dim sql As String = ""
                ' Most columns are wrapped in ISNULL so the text boxes below receive strings and
                ' zeros rather than database nulls; the LEFT JOINs keep the client row even
                ' without an account or city.
                sql = "SELECT ISNULL(RTRIM(C.NOMBRE),'') AS NOMBRE, ISNULL(RTRIM(C.APELLIDO),'') AS APELLIDO, ISNULL(RTRIM(C.NUMCEDULA),'') AS NUMCEDULA,
ISNULL(RTRIM(C.RUC),'') AS RUC, ISNULL(RTRIM(C.CELULAR),'') AS CELULAR, ISNULL(RTRIM(C.EMAIL),'') AS EMAIL, 
ISNULL(C.CODPLANCUENTA, 0) AS CODPLANCUENTA, ISNULL(RTRIM(PC.NUMPLANCUENTA), 0) AS NUMPLANCUENTA,
ISNULL(RTRIM(PC.DESPLANCUENTA), '') AS DESPLANCUENTA, RTRIM(ISNULL(C.DIRECCION, '')) AS DIRECCION, 
ISNULL(CAST(C.NUMEROCASA AS VARCHAR(20)), '') AS NUMEROCASA, ISNULL(C.CODCIUDADDE, 0) AS CODCIUDADDE, 
RTRIM(CDE.DESCIUDADDE) AS DESCIUDADDE, RTRIM(CDE.DESDISTRITO) AS DESDISTRITO,  RTRIM(CDE.DESDEPARTAMENTO) AS DESDEPARTAMENTO
FROM CLIENTES C
LEFT JOIN PLANCUENTAS PC ON C.CODPLANCUENTA = PC.CODPLANCUENTA
LEFT JOIN CIUDADDE CDE ON C.CODCIUDADDE = CDE.CODCIUDADDE
WHERE CODCLIENTE = " & codigo

                dtPlanCuenta = sentFuncion.CargarDataTable(sql)

                ' If the key was found but no row comes back, the form falls back to insert mode.
                If dtPlanCuenta.Rows.Count <> 0 Then
                    txtNombre.Text = dtPlanCuenta.Rows(0).Item("NOMBRE")
                    txtApellido.Text = dtPlanCuenta.Rows(0).Item("APELLIDO")
                    txtCI.Text = dtPlanCuenta.Rows(0).Item("NUMCEDULA")
                    txtRUC.Text = dtPlanCuenta.Rows(0).Item("RUC")
                    txtCelular.Text = dtPlanCuenta.Rows(0).Item("CELULAR")
                    txtEmail.Text = dtPlanCuenta.Rows(0).Item("EMAIL")
                    txtDireccion.Text = dtPlanCuenta.Rows(0).Item("DIRECCION")
                    txtNroCasa.Text = dtPlanCuenta.Rows(0).Item("NUMEROCASA")
                    txtCiudadSet.Tag = dtPlanCuenta.Rows(0).Item("CODCIUDADDE")
                    ' Builds the same "city \ district \ department" text that the city search
                    ' produces, so both paths show one format.
                    txtCiudadSet.Text = dtPlanCuenta.Rows(0).Item("DESCIUDADDE") + " \ " + dtPlanCuenta.Rows(0).Item("DESDISTRITO") + " \ " + dtPlanCuenta.Rows(0).Item("DESDEPARTAMENTO")
                    TxtConta1.Tag = dtPlanCuenta.Rows(0).Item("CODPLANCUENTA")
                    TxtConta1.Text = dtPlanCuenta.Rows(0).Item("NUMPLANCUENTA")
                    lblPlanCuenta.Text = dtPlanCuenta.Rows(0).Item("DESPLANCUENTA")

                    ' A Cuenta of 0 means no account: the control is reset; otherwise SetText
                    ' applies the stored number through the control's own formatting.
                    If TxtConta1.Cuenta = 0 Then
                        TxtConta1.Reset = True
                    Else
                        TxtConta1.SetText(TxtConta1.Text)
                    End If
                    ' Locking the number keeps CodClienteNuevo tied to the shown record and also
                    ' blocks the asterisk search.
                    txtNumCliente.ReadOnly = True
                    txtNombre.Focus()

                Else
                    cmdGrabar.Text = "&Grabar"
                    SiExiste = 0
                    txtNombre.Focus()

                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Up and Down arrows move along the same chain as Enter; Up from the number jumps to the RUC
    ''' field.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.txtRUC.Focus()
            Case Keys.Down : Me.txtNombre.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNombre.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.txtNumCliente.Focus()
            Case Keys.Down : txtApellido.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtApellido.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtNombre.Focus()
            Case Keys.Down : txtCI.Focus()
        End Select
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCI.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtApellido.Focus()
            Case Keys.Down : txtRUC.Focus()
        End Select
    End Sub
    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRUC.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtCI.Focus()
            Case Keys.Down : txtDireccion.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Selects the whole text before focusing, so the next keystroke replaces the current value.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub

#End Region
#Region "ReferenciaContable"
    ''' <summary>
    ''' This field is not filtered through StringCadena; Enter moves to the mobile number and the
    ''' asterisk opens the account search.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = Keys.Enter Then
            txtCelular.Focus()
        End If
        If KeyAscii = 42 Then

            BuscarCodigoCuenta()

            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Fills the search dialog from a reader over the company's PLANCUENTAS rows and shows it
    ''' modally; only an OK result changes the account.
    ''' </summary>
    Public Sub BuscarCodigoCuenta()
        Dim BuscarCuenta As New stock.BuscarCuenta
        Dim Funcion As New Funcion.Funcion
        BuscarCuenta.Text = "BuscarCodigo cuenta contable"
        Dim rd As SqlClient.SqlDataReader
        rd = Funcion.BuscarCuenta(EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA")
        BuscarCuenta.Cargar_Datos(rd)
        BuscarCuenta.ShowDialog()
        If BuscarCuenta.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim param As parametros
            param = BuscarCuenta.ResultadoBusqueda
            ' Val turns a non-numeric code into 0, which leaves the account marked as not chosen.
            TxtConta1.Tag = Val(param.CodBuscarCuenta)
            TxtConta1.SetText(param.NumBuscarCuenta)
        End If
        ' The dialog is disposed here because ShowDialog does not dispose a form when it closes.
        BuscarCuenta.Dispose()
    End Sub
    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.txtCiudadSet.Focus()
            Case Keys.Down : txtCelular.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' The description label is blanked first, so it shows text only for an account that resolves.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        Me.lblPlanCuenta.Text = ""
        If TxtConta1.Cuenta <> "0" Then
            Dim codcuenta As Long
            codcuenta = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", TxtConta1.Cuenta, EmpCodigo)

            ' An unknown account number is wiped and focus returns to the field, so Grabar never
            ' receives a Tag for an account that does not exist.
            If codcuenta = 0 Then
                Mensaje("La cuenta contable no existe, ingrese otra")
                TxtConta1.Cuenta = "0"
                TxtConta1.Text = ""
                TxtConta1.Mask = TxtConta1.Mask
                TxtConta1.Focus()
            Else
                lblPlanCuenta.Text = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", codcuenta.ToString, EmpCodigo)
                ' The Tag, not the typed text, is what Grabar sends as the account code.
                TxtConta1.Tag = codcuenta
            End If
        End If
    End Sub
    Private Sub TxtConta1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCelular.TextChanged
    End Sub
    ''' <summary>
    ''' Up and Down continue the field chain; Down from the mobile goes to e-mail.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCelular.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.TxtConta1.Focus()
            Case Keys.Down : Me.txtEmail.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter from the mobile field moves to e-mail, provided StringCadena allows it.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCelular.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.txtEmail.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.TextChanged
    End Sub
    ''' <summary>
    ''' Down from the e-mail wraps back to the client number, closing the field loop.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Me.txtCelular.Focus()
            Case Keys.Down : Me.txtNumCliente.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Enter from the e-mail moves to the save button rather than saving at once.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmail.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.cmdGrabar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A blank cédula or one equal to "0" skips the call; otherwise the RUC, cédula and surname
    ''' boxes and the popup are handed to Ws.consultarucnuevo.
    ''' </summary>
    Private Sub txtCI_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCI.Validated
        Dim objWs As New Ws
        If txtCI.Text.Trim <> "" And txtCI.Text.Trim <> "0" Then
            objWs.consultarucnuevo(txtRUC, txtCI, txtApellido, WinPopup1, 0)
        End If
    End Sub


#End Region

    Private Sub txtDireccion_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDireccion.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtRUC.Focus()
            Case Keys.Down : txtNroCasa.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter from the address moves to the house number, provided StringCadena allows it.
    ''' </summary>
    Private Sub txtDireccion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDireccion.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.txtNroCasa.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtNroCasa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNroCasa.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtDireccion.Focus()
            Case Keys.Down : txtCiudadSet.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter from the house number moves to the city field.
    ''' </summary>
    Private Sub txtNroCasa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNroCasa.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                Me.txtCiudadSet.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtCiudadSet_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCiudadSet.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtNroCasa.Focus()
            Case Keys.Down : TxtConta1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The asterisk opens the city search; a chosen city stores its code in the Tag, which is what
    ''' Grabar checks and saves.
    ''' </summary>
    Private Sub txtCiudadSet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCiudadSet.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = Keys.Enter Then
                TxtConta1.Focus()
            End If
            If KeyAscii = 42 Then

                buscar_tabla("CIUDADDE", "DESCIUDADDE", "CODCIUDADDE", "CODCIUDADDE", "Buscar Ciudad SET", "", "", "", "DESDISTRITO", "Distrito", "DESDEPARTAMENTO", "Departamento", "", "", "", "", "")
                ' A result of 0 means the search was left without a choice, so the previous city
                ' stays as it was.
                If campo_clave_tablas = 0 Then
                Else
                    Dim campo_clave1, campo_clave2 As String
                    txtCiudadSet.Tag = campo_clave_tablas
                    campo_clave1 = sentFuncion.Descripcion_Tabla("DESDISTRITO", "CIUDADDE", "CODCIUDADDE", txtCiudadSet.Tag, EmpCodigo)
                    campo_clave2 = sentFuncion.Descripcion_Tabla("DESDEPARTAMENTO", "CIUDADDE", "CODCIUDADDE", txtCiudadSet.Tag, EmpCodigo)
                    ' The city description from the search is combined with the district and
                    ' department read for the same code.
                    txtCiudadSet.Text = campo_descripcion_tablas + " \ " + campo_clave1 + " \ " + campo_clave2
                End If
                ' Zeroing the key marks it handled, so the asterisk is not typed into the box.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' An empty e-mail is allowed; a non-empty one that IsValidEmail rejects is cleared and focus
    ''' returns to the field.
    ''' </summary>
    Private Sub txtEmail_Validated(sender As Object, e As EventArgs) Handles txtEmail.Validated
        Dim emailvacio As String
        emailvacio = Me.txtEmail.Text.Trim
        If emailvacio <> "" Then
            Dim email As String
            email = Me.txtEmail.Text.Trim
            If sentFuncion.IsValidEmail(email) = False Then
                Mensaje("Correo electrónico no válido, favor verifique")
                Me.txtEmail.Text = ""
                Me.txtEmail.Focus()
            End If
        End If
    End Sub
End Class
End Namespace

' Drives a data-entry form for donation vouchers ("Donaciones"): it reads and saves the form's
' gradient colours in an XML file beside the executable, creates new vouchers, deletes them and
' moves through existing ones. The Tag of each lookup textbox carries the database code and its
' Text carries the visible number. The CargarDatos flag decides when VerificarDatos reloads the
' list of voucher codes in dtCodigo. AsignarDataBinds then fills the controls from the current
' row. cmdGrabar.Text set to "&Grabar" marks insert mode for Grabar. The enabled state of the
' buttons, switched by HabilitarBotones and DeshabilitarBotones, separates browsing from editing.
Imports BD.sentApoyoSocial
Imports System.IO
Imports System.Reflection
Imports System.Xml


Namespace Stock
Partial Public Class ApoyoSocial
    Inherits System.Windows.Forms.Form

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints so OnPaintBackground draws with the new colours, then keeps the colour names in
        ' Color1 and Color2, which _Closing writes back to ElriVo.xml.
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal gradient from TopLeftColor at the top-left corner to BottomRightColor at
    ''' the bottom-right, instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        ' The empty Catch ignores brush errors, such as the ArgumentException that
        ' LinearGradientBrush raises when the client rectangle has zero width or height (for
        ' example, while the form is minimized). The background is then left unpainted.
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush holds a GDI+ handle, so it is disposed on every path, including after a
            ' caught exception.
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient depends on the client size, so a resize has to trigger a full repaint. Errors
    ''' from MakeDataStyle are ignored, so the repaint still happens.
    ''' </summary>
    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Me.MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads this form's two gradient colours from ElriVo.xml beside the executable. Keys are the
    ''' form name plus "Color1" or "Color2" under configuration/Usuario.
    ''' </summary>
    Private Sub Configuraciones()
        Dim a As Assembly = Assembly.GetExecutingAssembly
        Dim strb As String = a.Location
        Dim strrutas As String = strb
        strrutas = Path.GetDirectoryName(strb)
        ' The path is built from the folder of the running assembly, not from the current
        ' directory, so the file is found wherever the program is started from.
        Dim x1 As System.IO.FileInfo = New System.IO.FileInfo(strrutas & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(x1.FullName)
        Dim nodo As XmlNode
        ' Only "add" children of configuration/Usuario are examined. The key must match this
        ' form's Name exactly plus the suffix, so each form keeps its own pair of colours in the
        ' shared file.
        For Each nodo In doc.Item("configuration").Item("Usuario")
            Dim val As String
            If nodo.Name = "add" Then
                val = nodo.Attributes.GetNamedItem("key").Value
                If val = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If val = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Texto must run first. It creates the DataTables and registers the key handlers that Nuevo
    ''' and the later navigation rely on. Nuevo then opens the form ready to enter a new voucher.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Writes the current colour names back into the matching entries and saves the whole file.
    ''' Only entries that already exist are updated; none are added, so a form without its two keys
    ''' in the file keeps no colours.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim a As Assembly = Assembly.GetExecutingAssembly
        Dim strb As String = a.Location
        Dim strrutas As String = strb
        strrutas = Path.GetDirectoryName(strb)
        Dim x1 As System.IO.FileInfo = New System.IO.FileInfo(strrutas & "\ElriVo.xml")
        Dim doc As XmlDocument = New XmlDocument
        doc.Load(x1.FullName)
        Dim nodo As XmlNode
        For Each nodo In doc.Item("configuration").Item("Usuario")
            Dim val As String
            If nodo.Name = "add" Then
                val = nodo.Attributes.GetNamedItem("key").Value
                If val = Me.Name.ToString + "Color1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If val = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        doc.Save(x1.FullName)
    End Sub

    ''' <summary>
    ''' KeyPress handler attached in Texto. Asc of the Escape character is 27, which equals
    ''' Keys.Escape.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keychar As Short
        keychar = Asc(e.KeyChar)
        If keychar = System.Windows.Forms.Keys.Escape Then
            ' cmdCancelar is enabled only in edit mode (DeshabilitarBotones), so Escape cancels
            ' the edit there and closes the form while browsing.
            If Me.cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets the form to an empty voucher. It fills the branch first, then blanks the header
    ''' fields, amounts, labels, detail table and grid. EstadoDetalle returns to 0.
    ''' </summary>
    Public Sub Limpiar()
        ' When SucCodigoPertenece holds the text "NULL", the branch comes from SucCodigo and stays
        ' editable. Otherwise it comes from SucCodigoPertenece, is locked read-only, and focus
        ' moves on to the voucher-type field.
        If SucCodigoPertenece = "NULL" Then
            Me.txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            Me.txtNumSucursal.Tag = SucCodigo
            Me.txtNumSucursal.Focus()
        Else
            Me.txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
            Me.txtNumSucursal.Tag = SucCodigoPertenece
            Me.txtNumSucursal.ReadOnly = True
            Me.TextBox3.Focus()
        End If
        ' The description is looked up by NUMSUCURSAL using the number just written to
        ' txtNumSucursal, so this line has to follow the branch assignment above.
        Me.lblDescripSucursal.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
        ' Runs the branch validation handler directly, with no sender or event arguments, so the
        ' fields that depend on the branch refresh as if the user had left the box.
        txtNumSucursal_Validated(Nothing, Nothing)
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.Textbox4.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox8.Text = ""
        Me.Fecha1.Text = ""
        Me.Fecha1.ResetText()
        Me.TextBox7.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = ""
        detAjustes.Rows.Clear()
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        Me.TxtMoneda2.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TxtMoneda4.Text = ""
        Me.TxtMoneda6.Text = ""
        Me.TxtMoneda12.Text = ""
        Me.TxtMoneda15.Text = ""
        Me.TxtMoneda18.Text = ""
        Me.TxtMoneda19.Text = ""
        Me.Label7.Text = ""
        Me.Label20.Text = ""
        Me.Label29.Text = ""
        Me.Label12.Text = ""
        ' Clearing the caption means Grabar will not take its insert path until Nuevo sets
        ' "&Grabar" again.
        Me.cmdGrabar.Text = ""
        EstadoDetalle = 0
        limpiarDetalle()
    End Sub
    ''' <summary>
    ''' Removes every record binding. AsignarDataBinds calls this before adding bindings because
    ''' WinForms throws when a second binding is added to the same property of a control.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.TextBox1.DataBindings.Clear()
        Me.txtNumSucursal.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.Textbox4.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.TextBox9.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox8.DataBindings.Clear()
        Me.TextBox11.DataBindings.Clear()
        Me.lblDescripSucursal.DataBindings.Clear()
        Me.Label10.DataBindings.Clear()
        Me.Label7.DataBindings.Clear()
        Me.Label20.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.Label12.DataBindings.Clear()
    End Sub
    Private Sub LimpiarDatabindsMoneda()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TxtMoneda6.DataBindings.Clear()
        Me.TxtMoneda12.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda18.DataBindings.Clear()
        Me.TxtMoneda19.DataBindings.Clear()
    End Sub
    Private Sub limpiarDetalle()
        ' Puts Volcar1 in front of Volcar2 and blanks the detail-entry fields, so the next detail
        ' line starts empty.
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        Me.TextBox9.Text = ""
        Me.TextBox5.Text = ""
        Me.TxtMoneda3.Text = ""
        Me.TextBox10.Text = ""
    End Sub
    ''' <summary>
    ''' Sets up the form once on load. It creates empty tables so BindingContext(dtCodigo) has a
    ''' source before any data is loaded, then sets captions, decimals, fonts and hidden fields.
    ''' Calling it again would attach Salir and Opciones a second time, and each key would then be
    ''' handled twice.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Me.Label5.Text = "Sucursal*"
        Me.Label2.Text = "Comprobante*"
        Me.Label3.Text = "Numero"
        Me.Label4.Text = "Fecha"
        Me.Label6.Text = "Moneda*"
        Me.Label9.Text = "Paciente"
        Me.Label8.Text = "Donante*"
        Me.Label1.Text = "Venta Afectada"
        Me.Label13.Text = "Monto a Donar"
        Me.Label14.Text = "Importe Servicio"
        Me.Label15.Text = "Observación"
        Me.Label18.Text = "Importe a Pagar"
        Me.Label28.Text = "Servcio*"
        Me.Label1.Text = "Importe Donaciones"
        Me.TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        ' TxtMoneda19 (bound to PRECIOVENTA) shows 5 decimals. TxtMoneda3 uses the program-wide
        ' quantity precision.
        Me.TxtMoneda19.TxtMonedaDecimales = 5
        TextBox1.Visible = False
        Me.TxtMoneda2.Visible = False
        Me.TxtMoneda15.Visible = False
        Me.TxtMoneda18.Visible = False
        Me.TxtMoneda4.Visible = False
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Textbox4.ForeColor = System.Drawing.Color.IndianRed
        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Me.TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Label12.ForeColor = System.Drawing.Color.IndianRed
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Me.TxtMoneda6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Me.TxtMoneda19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub
    ''' <summary>
    ''' Browse mode: navigation, search, new and delete are on; save, cancel and the detail buttons
    ''' are off. DeshabilitarBotones is its exact mirror for edit mode.
    ''' </summary>
    Public Sub HabilitarBotones()
        Me.cmdNuevo.Enabled = True
        cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = False
        cmdCancelar.Enabled = False
        Me.cmdEliminar.Enabled = True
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
    Public Sub DeshabilitarBotones()
        Me.cmdNuevo.Enabled = False
        cmdModificar.Enabled = False
        Me.cmdGrabar.Enabled = True
        cmdCancelar.Enabled = True
        Me.cmdEliminar.Enabled = False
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
    ''' Starts a new voucher. After Limpiar it always sets the branch to SucCodigo, even when
    ''' Limpiar had used SucCodigoPertenece. It sets today's date and the default currency, then
    ''' switches to edit mode.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        Me.txtNumSucursal.Tag = SucCodigo
        Me.txtNumSucursal.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Me.lblDescripSucursal.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Me.Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        ' This caption is the marker Grabar checks to choose the insert path.
        Me.cmdGrabar.Text = "&Grabar"
        Me.Label12.Text = UsuDescripcion
        txtFocus.SendToBack()
        TextBox3.Focus()
    End Sub
    Private Sub Modificar()
    End Sub
    ''' <summary>
    ''' Checks the required fields in a fixed order and stops at the first one that is missing. A
    ''' zero Tag means no code was looked up for client, service or currency. An empty detail table
    ''' also blocks saving.
    ''' </summary>
    Private Sub Grabar()
        If Me.txtNumSucursal.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            Me.txtNumSucursal.Focus()
        ElseIf Me.TextBox3.Text = "" Then
            Mensaje("Ingrese un Comprobante", WinPopup1)
            Me.TextBox3.Focus()
        ElseIf Me.Textbox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            Me.TextBox3.Focus()
        ElseIf Me.TextBox7.Tag = 0 Then
            Mensaje("Ingrese un cliente", WinPopup1)
            Me.TextBox7.Focus()
        ElseIf Me.TextBox2.Tag = 0 Then
            Mensaje("Ingrese un servicio", WinPopup1)
            Me.TextBox7.Focus()
        ElseIf Me.TextBox6.Tag = 0 Then
            Mensaje("No existe una Moneda Predeterminada", WinPopup1)
            Me.TextBox6.Focus()
        ElseIf detAjustes.Rows.Count = 0 Then
            Mensaje("El comprobante número " & Me.Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            Me.TextBox9.Focus()
        Else
            If Me.cmdGrabar.Text = "&Grabar" Then
                ' Insertar receives the header codes, amounts and the whole detail table, and
                ' returns the new CODAPOYO into TextBox1. A returned 0 means nothing was stored,
                ' and the form stays in edit mode.
                Me.TextBox1.Text = sentApoyoSocial.Insertar(Val(Me.TextBox2.Tag), Me.TextBox7.Tag, Me.TextBox6.Tag, Me.Fecha1.FechaCadena, Val(Me.txtNumSucursal.Tag), Principal.UsuCodigo, Principal.EmpCodigo, Me.TextBox11.Text, Me.Textbox4.Text, Me.TextBox3.Tag, Principal.IpMaquina, Me.TxtMoneda6.TxtMonedaBase, detAjustes, Me.TxtMoneda19.TxtMonedaBase)
                If TextBox1.Text = 0 Then
                    Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                End If
                ' Reads back the stored voucher number, which can differ from the typed one. For
                ' example, if 15 was typed and 16 was stored, Textbox4 is changed to 16 and the
                ' message reports 16.
                Me.Textbox4.Tag = funcion.Descripcion_Tabla("NUMAPOYO", "APOYOSOCIAL", "CODAPOYO", Me.TextBox1.Text, EmpCodigo)
                If Me.Textbox4.Text <> Me.Textbox4.Tag Then
                    Me.Textbox4.Text = Me.Textbox4.Tag
                    Mensaje("Registro grabado con Numero " & Me.Textbox4.Text, WinPopup1)
                Else
                    Mensaje("Registro grabado correctamente", WinPopup1)
                End If
            Else
            End If
            HabilitarBotones()
            Me.cmdNuevo.Focus()
            ' Setting CargarDatos makes the next VerificarDatos reload the code list so it
            ' includes the new voucher. AsignarDataBindsBuscar then shows the saved record before
            ' it is printed.
            CargarDatos = True
            If Me.cmdGrabar.Text = "&Grabar Mod." Then
                Me.cmdGrabar.Text = "&Grabar"
            Else
                AsignarDataBindsBuscar(Me.TextBox1.Text)
            End If
            ImprimirComprobante()
        End If
    End Sub
    ''' <summary>
    ''' After confirmation, it clears the form and returns to browse mode. Because CargarDatos is
    ''' set first, VerificarDatos reloads the list and shows its first record.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste") = vbYes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            Me.cmdNuevo.Focus()
        End If
    End Sub
    Private Sub Eliminar()
        ' A code of 0 means no saved voucher is loaded, so there is nothing to delete.
        If Val(Me.TextBox1.Text) = 0 Then
            Exit Sub
        End If
        ' Counts CODVENTA for this voucher. Any count above 0 blocks deletion, and the message
        ' tells the user it belongs to an invoice.
        If funcion.Validar_Tabla("P.CODVENTA", "APOYOSOCIAL P", "CODAPOYO", Me.TextBox1.Text, EmpCodigo) > 0 Then
            Mensaje("Este movimiento no se puede eliminar porque forma parte de una factura", WinPopup1)
            Exit Sub
        End If
        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Ajuste") = vbYes Then
            ' The detail table, amount, date, currency and number are sent along with the code, so
            ' Eliminar can act on the lines as well as on the header. It returns True on success.
            If sentApoyoSocial.Eliminar(Val(Me.TextBox1.Text), Val(Me.txtNumSucursal.Tag), detAjustes, EmpCodigo, Me.TextBox3.Tag, TxtMoneda12.TxtMonedaBase, Me.Fecha1.FechaCadena, Me.TextBox6.Tag, Principal.UsuCodigo, Me.Textbox4.Text) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
            Me.cmdNuevo.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Each navigation method calls VerificarDatos first, so the code list is loaded or refreshed
    ''' before the position changes. AsignarDataBinds then loads the record at the new position.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub
    Public Sub Siguiente()
        VerificarDatos()
        ' The CurrencyManager keeps Position within 0 to Count-1. For example, on the last of 10
        ' rows (position 9), adding 1 leaves it at 9, so moving past either end has no effect.
        Me.BindingContext(dtCodigo).Position() += 1
        AsignarDataBinds()
    End Sub
    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() -= 1
        AsignarDataBinds()
    End Sub
    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub
    ''' <summary>
    ''' Opens the shared search over vouchers joined to their client. The list shows the date as
    ''' dd/mm/yyyy (SQL style 103), the voucher number, the client number and the client's surname
    ''' and name, filtered by company.
    ''' </summary>
    Public Sub Buscar()
        Buscar_Tabla("APOYOSOCIAL A INNER JOIN CLIENTES CL ON A.CODCLIENTE = CL.CODCLIENTE",
                     "CONVERT(VARCHAR(10), A.FECHA, 103)", "A.CODAPOYO", "A.NUMAPOYO",
                     "Donaciones",
                     "A.CODEMPRESA = ", "", "",
                     "CL.NUMCLIENTE",
                     "Codigo",
                     "RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)",
                     "Beneficiario",
                     "", "", "", "", "")
        ' The search leaves the chosen CODAPOYO in Campo_clave_tablas, or "0" when nothing was
        ' picked. Setting CargarDatos makes the next navigation reload the list.
        If Not MdBuscador.Campo_clave_tablas = "0" Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(Val(Me.TextBox1.Text))
            CargarDatos = True
        End If
    End Sub
    ''' <summary>
    ''' Reloads dtCodigo only when CargarDatos is set, then clears the flag, so plain navigation
    ''' reuses the loaded list. A new table also gets a new CurrencyManager, which starts at
    ''' position 0.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            If SucCodigoPertenece = "NULL" Then
                dtCodigo = sentApoyoSocial.DsRecorrerCodigo(EmpCodigo)
            Else
                ' A user tied to a branch keeps the branch field locked while browsing.
                txtNumSucursal.ReadOnly = True
            End If
            dtCodigo = sentApoyoSocial.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the record at the current position of dtCodigo. TextBox1 is bound first so it holds
    ''' that CODAPOYO, which is then used to fetch the record's description row into dtDescripcion.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtCodigo, "CODAPOYO"))
        dtDescripcion.Rows.Clear()
        Me.dtDescripcion = sentApoyoSocial.DsRecorrerDescripcion(Val(Me.TextBox1.Text), EmpCodigo)
        Me.txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMSUCURSAL"))
        Me.txtNumSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODSUCURSAL"))
        Me.lblDescripSucursal.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESSUCURSAL"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMTIPOCOMPRO"))
        Me.TextBox3.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODCOMPROBANTE"))
        Me.Label20.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESCOMPROBANTE"))
        Me.Textbox4.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMAPOYO"))
        Me.Fecha1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "FECHA"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODCLIENTE"))
        Me.TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMCLIENTE"))
        Me.Label29.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESCLIENTE"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODMONEDA"))
        Me.TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMMONEDA"))
        Me.Label10.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESMONEDA"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Tag", Me.dtDescripcion, "CODPRODUCTO"))
        Me.TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "CODIGOBARRA"))
        Me.Label7.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "DESPRODUCTO"))
        Me.TxtMoneda19.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "PRECIOVENTA"))
        Me.TextBox8.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "NUMVENTA"))
        Me.TextBox11.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dtDescripcion, "OBSERVACION"))
        ' DecimalMoneda runs while the bindings are still active, so it sees the record's
        ' currency. The bindings are then removed, so the controls keep this record's values but
        ' no longer follow either table.
        DecimalMoneda()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TxtMoneda19.TextoSQL(Me.TxtMoneda19.Text)
        TxtMoneda2.TextoSQL(Me.TxtMoneda2.Text)
        TxtMoneda12.TextoSQL(Me.TxtMoneda12.Text)
        ' The header is filled first, then CargarDetalle loads this voucher's detail lines using
        ' the code held in TextBox1.
        CargarDetalle()
    End Sub
End Class
End Namespace

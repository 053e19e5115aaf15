' Drives a donation entry form that lists saved donations one at a time, lets the user create,
' modify, search and delete them, and saves gradient colours for its background. Load runs Texto
' and then Nuevo, so the form opens ready to enter a new record. VerificarDatos reloads the list
' of donation codes into dtCodigo whenever CargarDatos is True. AsignarDataBinds then fills the
' header controls and the details for the current code. The caption of cmdGrabar doubles as the
' mode flag: Grabar inserts when it reads "&Grabar" and modifies otherwise. HabilitarBotones and
' DeshabilitarBotones switch the form between browsing and editing.
Imports Funcion
Imports BD
Imports System.Xml

Namespace Stock
Partial Public Class Donacion
    Inherits System.Windows.Forms.Form

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Repaints the form right away so the gradient drawn by OnPaintBackground shows the new
        ' colour; Color1 and Color2 are later written to the settings file by _Closing.
        Me.Refresh()
        ' Color.Name returns a colour name only for named colours and a hex string otherwise.
        ' Configuraciones reads back either form, so named and custom colours round-trip through
        ' the settings file.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default solid background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush = Nothing
        ' LinearGradientBrush throws when the rectangle has zero width or height, as when the form
        ' is minimised; the empty Catch simply skips painting in that case.
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            ' The Finally block disposes the brush whether or not painting succeeded, so no GDI
            ' brush is left behind.
            If br IsNot Nothing Then
                br.Dispose()
            End If
        End Try
    End Sub

    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Any error from MakeDataStyle is swallowed so that a resize never stops the repaint
            ' below, which the gradient needs because it is sized to the client area.
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the two gradient colours for this form from ElriVo.xml beside the running assembly,
    ''' matching "add" entries under configuration/Usuario whose key is the form's Name followed by
    ''' Color1 or Color2; nothing is caught here, so a missing or malformed file raises an
    ''' exception.
    ''' </summary>
    Private Sub Configuraciones()
        Dim AsmCurrent As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim AssemblyCurrentLocation As String = AsmCurrent.Location
        Dim DirVersion As String = AssemblyCurrentLocation
        DirVersion = System.IO.Path.GetDirectoryName(AssemblyCurrentLocation)
        Dim fileSaved As System.IO.FileInfo = New System.IO.FileInfo(DirVersion & "\ElriVo.xml")

        'load xml file
        Dim hdXML As XmlDocument = New XmlDocument
        hdXML.Load(fileSaved.FullName)

        ' Search the elements.
        For Each childNode As XmlNode In hdXML.Item("configuration").Item("Usuario")
            ' Read only add elements.
            If childNode.Name = "add" Then
                'verificamos los valores de los colores
                If childNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' AColor turns the stored text back into a Color; keys that match neither name
                    ' leave the current colour unchanged.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(childNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If childNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(childNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub


    ''' <summary>
    ''' Texto must run before Nuevo, because Nuevo's Limpiar and the later binding code use the
    ''' tables and settings that Texto creates.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub

    ''' <summary>
    ''' Writes Color1 and Color2 back into the same keys of ElriVo.xml on close; it only updates
    ''' entries that already exist and never adds missing keys.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim AsmCurrent As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim AssemblyCurrentLocation As String = AsmCurrent.Location
        Dim DirVersion As String = AssemblyCurrentLocation
        DirVersion = System.IO.Path.GetDirectoryName(AssemblyCurrentLocation)
        Dim fileSaved As System.IO.FileInfo = New System.IO.FileInfo(DirVersion & "\ElriVo.xml")

        'load xml file
        Dim hdXML As XmlDocument = New XmlDocument
        hdXML.Load(fileSaved.FullName)

        ' Search the elements.
        For Each childNode As XmlNode In hdXML.Item("configuration").Item("Usuario")
            ' Read only add elements.
            If childNode.Name = "add" Then
                'verificamos los valores de los colores
                If childNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    childNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If childNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    childNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The document is saved only after the loop has finished; an exception from Load or Save
        ' is not caught here.
        hdXML.Save(fileSaved.FullName)
    End Sub


    ''' <summary>
    ''' Esc (character code 27) leaves edit mode through Cancelar when cmdCancelar is enabled, which
    ''' DeshabilitarBotones does; in browse mode Esc closes the form instead. Texto attaches this
    ''' handler to KeyPress.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim kAsc As Short
        kAsc = Asc(e.KeyChar)
        If kAsc = 27 Then
            If Me.cmdCancelar.enabled Then
                Call Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Blanks every header field, the detail table and the grid, then resets the detail entry area
    ''' through limpiarDetalle.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        txtNumSucursal.Text = ""
        TextBox3.Text = ""
        Textbox4.Text = ""
        TextBox6.Text = ""
        TextBox8.Text = ""
        Fecha1.Text = ""
        Fecha1.ResetText()
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""

        detAjustes.Rows.Clear()
        ' The table styles are cleared together with the data source so that the grid shows no
        ' columns for a previous record.
        dgDetalle.TableStyles.Clear()
        dgDetalle.DataSource = Nothing
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        TxtMoneda4.Text = ""
        TxtMoneda5.Text = ""
        TxtMoneda6.Text = ""
        TxtMoneda12.Text = ""
        TxtMoneda15.Text = ""
        TxtMoneda18.Text = ""
        TxtMoneda19.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        TxtMoneda10.Text = ""
        lblDescripSucursal.Text = ""
        Label7.Text = ""
        Label19.Text = ""
        Label20.Text = ""
        Label29.Text = ""
        Label12.Text = ""
        ' Leaving the caption empty takes away the insert marker, so Nuevo or Modificar has to set
        ' it again before Grabar runs.
        cmdGrabar.Text = ""

        EstadoDetalle = 0
        limpiarDetalle()
    End Sub

    ''' <summary>
    ''' Removes the header bindings. AsignarDataBinds calls this before adding new ones, because
    ''' binding the same property twice throws an exception.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        TextBox1.DataBindings.Clear()
        txtNumSucursal.DataBindings.Clear()
        TextBox3.DataBindings.Clear()
        Textbox4.DataBindings.Clear()
        Fecha1.DataBindings.Clear()
        Fecha2.DataBindings.Clear()
        TextBox6.DataBindings.Clear()
        TextBox7.DataBindings.Clear()
        TextBox9.DataBindings.Clear()
        TextBox10.DataBindings.Clear()
        TextBox2.DataBindings.Clear()
        TextBox8.DataBindings.Clear()
        TextBox11.DataBindings.Clear()
        lblDescripSucursal.DataBindings.Clear()
        Label10.DataBindings.Clear()
        Label7.DataBindings.Clear()
        Label19.DataBindings.Clear()
        Label20.DataBindings.Clear()
        Label29.DataBindings.Clear()
        Label12.DataBindings.Clear()
    End Sub
    ''' <summary>
    ''' Removes the currency-box bindings. TxtMoneda8, 9 and 10 are not bound by AsignarDataBinds,
    ''' so they are not in this list.
    ''' </summary>
    Private Sub LimpiarDatabindsMoneda()
        TxtMoneda2.DataBindings.Clear()
        TxtMoneda3.DataBindings.Clear()
        TxtMoneda4.DataBindings.Clear()
        TxtMoneda5.DataBindings.Clear()
        TxtMoneda6.DataBindings.Clear()
        TxtMoneda12.DataBindings.Clear()
        TxtMoneda15.DataBindings.Clear()
        TxtMoneda18.DataBindings.Clear()
        TxtMoneda19.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Resets the detail entry area, bringing Volcar1 to the front over Volcar2, and blanks the
    ''' fields used to enter one detail line.
    ''' </summary>
    Private Sub limpiarDetalle()
        Volcar1.BringToFront()
        Volcar2.SendToBack()
        TextBox2.Text = ""
        TextBox5.Text = ""
        txtNumSucursal.Text = ""
        TxtMoneda3.Text = ""
        TextBox10.Text = ""
        Fecha3.Text = ""
        Fecha4.Text = ""
        TxtMoneda8.Text = ""
        TxtMoneda9.Text = ""
        Label7.Text = ""

    End Sub

    ''' <summary>
    ''' One-time setup run from _Load: creates the three DataTables, sets the label captions and
    ''' fonts, and attaches the keyboard handlers.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")


        Label5.Text = "Sucursal*"
        Label2.Text = "Comprobante*"
        Label3.Text = "Numero"
        Label4.Text = "Fecha"
        Label6.Text = "Moneda*"
        Label9.Text = "Paciente"
        Label8.Text = "Donante*"


        Label1.Text = "Venta Afectada"
        Label25.Text = "Monto a Donar"
        Label14.Text = "Total Donación"
        Label15.Text = "Observación"
        Label18.Text = "Importe Disponible"
        Label28.Text = "Servcio*"
        ' Label1 is given a caption twice in this method; this later assignment is the one that
        ' shows.
        Label1.Text = "Importe Asignado"
        Label21.Text = "Monto Utilizado"
        ' TxtMoneda3 uses the shared quantity precision, while TxtMoneda19, which shows the
        ' donation total, is fixed at 5 decimals.
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD
        TxtMoneda19.TxtMonedaDecimales = 5


        ' TextBox1 holds the current donation code and stays hidden; other methods read its Text
        ' and Tag as the record key.
        TextBox1.Visible = False
        TxtMoneda2.Visible = False
        TxtMoneda15.Visible = False
        TxtMoneda18.Visible = False
        TxtMoneda4.Visible = False
        TxtMoneda8.Enabled = False
        TxtMoneda9.Enabled = False
        Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Textbox4.ForeColor = Color.IndianRed

        Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        Label12.ForeColor = Color.IndianRed

        Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)

        TxtMoneda5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold)
        TxtMoneda5.ForeColor = Color.IndianRed

        ' These handlers are attached once because Texto runs only from _Load; calling Texto again
        ' would attach them a second time and make each key fire twice.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones


    End Sub

    ''' <summary>
    ''' Browse mode: navigation, search, new and modify are enabled, and save, cancel and delete are
    ''' disabled. The Volcar and Borrar controls are hidden.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.enabled = True
        cmdModificar.Enabled = True
        cmdGrabar.enabled = False
        cmdCancelar.enabled = False
        cmdEliminar.enabled = False
        cmdBuscar.enabled = True
        cmdPrimero.enabled = True
        cmdAnterior.enabled = True
        cmdSiguiente.enabled = True
        cmdUltimo.enabled = True
        Volcar1.Visible = False
        Volcar2.Visible = False
        Borrar1.Visible = False
        Borrar2.Visible = False

    End Sub

    ''' <summary>
    ''' Edit mode, the reverse of HabilitarBotones; enabling cmdCancelar here is what makes Esc in
    ''' Salir cancel rather than close.
    ''' </summary>
    Public Sub DeshabilitarBotones()
        cmdNuevo.enabled = False
        cmdModificar.Enabled = False
        cmdGrabar.enabled = True
        cmdCancelar.enabled = True
        cmdEliminar.enabled = False
        cmdBuscar.enabled = False
        cmdPrimero.enabled = False
        cmdAnterior.enabled = False
        cmdSiguiente.enabled = False
        cmdUltimo.enabled = False
        Volcar1.Visible = True
        Volcar2.Visible = True
        Borrar1.Visible = True
        Borrar2.Visible = True

    End Sub

    ''' <summary>
    ''' Starts an insert: clears the form, stamps today's date and the default currency, switches to
    ''' edit mode, and sets the caption that makes Grabar insert.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()
        Fecha1.Text = Now.ToShortDateString
        MonedaPredeterminada()
        txtFocus.Text = "agregarNuevoDetalle()"
        DeshabilitarBotones()
        Fecha1.ReadOnly = False
        Fecha2.ReadOnly = False
        TxtMoneda5.ReadOnly = False
        cmdGrabar.Text = "&Grabar"

        ' Shows the current user as the author of the new record; Modificar and Eliminar compare
        ' Label12.Tag against UsuCodigo.
        Label12.Text = UsuDescripcion
        txtFocus.SendToBack()
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Only the user whose code is in Label12.Tag (bound from CODUSUARIO) may edit; the record
    ''' opens for editing directly while FECHAVCTO is still in the future, and otherwise only after
    ''' the user confirms.
    ''' </summary>
    Private Sub Modificar()

        'controlar si el usuario que modifica es el mismo que genero la carga
        If UsuCodigo <> Label12.Tag Then
            MsgBox("Acceso Denegado... Usted no puede MODIFICAR LA CARGA comuniquese con el administrador!!!",
            MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        Dim FechaActual As String = Now.ToShortDateString

        'Modificar un registro ya grabado
        If CDate(Fecha2.Text) > CDate(FechaActual) Then
            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            txtNumSucursal.Focus()
            Exit Sub
        End If

        If MsgBox("¿Esta Donacion paso su fecha disponible, desea Modificar?",
            MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Donacion") = MsgBoxResult.Yes Then

            DeshabilitarBotones()
            cmdGrabar.Text = "&Grabar Mod."
            txtNumSucursal.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Checks, in this order, supplier, number, unassigned amount and detail lines, and stops at
    ''' the first one that fails. It then inserts or updates depending on the caption of cmdGrabar.
    ''' </summary>
    Private Sub Grabar()
        If TextBox9.Text = "" Then
            Mensaje("Ingrese el tipo de vale", WinPopup1)
            TextBox9.Focus()
            Exit Sub
        End If

        If Textbox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox3.Focus()
            Exit Sub
        End If

        ' Per the message, the full donation must be assigned; any positive amount still in
        ' TxtMoneda12, for example 200 of a 1000 donation, blocks saving.
        If TxtMoneda12.TxtMonedaBase > 0 Then
            Mensaje("Tiene que asignar el monto completo de la donación", WinPopup1)
            txtNumSucursal.Focus()
            Exit Sub
        End If

        If detAjustes.Rows.Count = 0 Then
            Mensaje("El comprobante número " & Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            txtNumSucursal.Focus()
            Exit Sub
        End If

        If cmdGrabar.Text = "&Grabar" Then

            'Grabar nuevo registro
            Try
                ' InsertarDonacion's return value becomes the record code in TextBox1; an
                ' exception sets it to "0", and the check that follows treats that as a failed
                ' insert.
                TextBox1.Text = sentApoyoSocial.InsertarDonacion(val(TextBox2.Tag), TextBox9.Tag, _
                Fecha1.FechaCadena, UsuCodigo, EmpCodigo, Textbox4.Text, TxtMoneda5.TxtMonedaBase, detAjustes, _
                Fecha2.FechaCadena, TxtMoneda6.TxtMonedaBase, TxtMoneda12.TxtMonedaBase)
            Catch ex As Exception
                Mensaje("insert " + ex.ToString)
                TextBox1.Text = "0"
            End Try

            If TextBox1.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                Mensaje("Registro grabado correctamente", WinPopup1)
            End If

        Else
            ' Any caption other than "&Grabar" takes this branch, and the record is updated using
            ' the code held in TextBox1.Tag; a result of zero or less counts as failure, and the
            ' form then stays in edit mode.
            If sentApoyoSocial.ModificarDonacion(TextBox1.Tag, val(TextBox2.Tag), TextBox9.Tag, Fecha1.FechaCadena,
            UsuCodigo, EmpCodigo, Textbox4.Text, TxtMoneda5.TxtMonedaBase, detAjustes, Fecha2.FechaCadena, TxtMoneda6.TxtMonedaBase, TxtMoneda12.TxtMonedaBase, TxtMoneda10.TxtMonedaBase, lineadon) > 0 Then
                Mensaje("Registro modificado correctamente", WinPopup1)
            Else
                Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            End If
        End If

        HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' Setting CargarDatos makes the next VerificarDatos reload dtCodigo so that it includes
        ' the saved record.
        CargarDatos = True
        'Luego de grabar un nuevo producto o modificar alguno existente quedamos posicionados en ese
        'mismo registro para ver como ha quedado

        If cmdGrabar.Text = "&Grabar Mod." Then
            ' After a modification the caption goes back to the insert marker and the bindings are
            ' not reloaded; only a new insert moves the display to the record just saved.
            cmdGrabar.Text = "&Grabar"
            Exit Sub
        Else

            AsignarDataBindsBuscar(TextBox1.Text)
        End If

    End Sub

    ''' <summary>
    ''' On confirmation, drops the edit, returns to browse mode and reloads the list through
    ''' VerificarDatos.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = _
MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Limpiar()
            HabilitarBotones()
            CargarDatos = True
            VerificarDatos()
            Me.cmdNuevo.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Deletion requires a loaded record (a non-zero code), the same author check as Modificar, no
    ''' APOYOSOCIAL row pointing at this code, and the user's confirmation.
    ''' </summary>
    Private Sub Eliminar()
        Dim validar_tabla As Long
        If Val(TextBox1.Text) = 0 Then
            Exit Sub
        End If

        If UsuCodigo <> Label12.Tag Then
            MsgBox("Acceso Denegado... Usted no puede MODIFICAR LA CARGA comuniquese con el administrador!!!",
            MsgBoxStyle.Critical, "Control de Acceso")
            Exit Sub
        End If

        validar_tabla = funcion.Validar_Tabla("P.CODVENTA", "APOYOSOCIAL P", "CODAPOYO", TextBox1.Text, EmpCodigo)

        ' A positive count means the donation is already referenced from a sale, so it is kept.
        If validar_tabla > 0 Then
            Mensaje("Este movimiento no se puede eliminar porque forma parte de una factura", WinPopup1)
            Exit Sub
        End If

        If MsgBox("¿Desea eliminar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") =
                    MsgBoxResult.Yes Then
            If sentApoyoSocial.Eliminar(Val(TextBox1.Text), Val(txtNumSucursal.Tag), detAjustes,
            EmpCodigo, TextBox3.Tag, TxtMoneda12.TxtMonedaBase, Fecha1.FechaCadena, TextBox6.Tag, UsuCodigo, Textbox4.Text) Then
                Mensaje("Registro eliminado correctamente", WinPopup1)
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                limpiarDetalle()
            Else
                Mensaje("El registro no se ha eliminado", WinPopup1)
            End If
        End If
        Me.cmdNuevo.Focus()
    End Sub
    ''' <summary>
    ''' Each navigation method calls VerificarDatos first, so a pending reload replaces dtCodigo
    ''' before the position is moved.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' CurrencyManager clamps Position to the valid rows, so moving past the last record stays
        ' on the last one; Anterior behaves the same way at the first.
        BindingContext(dtCodigo).Position += 1

        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        BindingContext(dtCodigo).Position = BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

    ''' <summary>
    ''' Opens the shared search dialog over DONACION joined to PROVEEDOR. The chosen key and number
    ''' come back in Campo_clave_tablas and Campo_numero_tablas, and "0" means nothing was chosen.
    ''' </summary>
    Public Sub Buscar()

        Buscar_Tabla("DONACION A INNER JOIN PROVEEDOR P ON A.CODPROVEEDOR = P.CODPROVEEDOR", "CONVERT(VARCHAR(10), A.FECHAEMISION, 103)", _
         "A.CODDONACION", "A.NUMDONACION", "Donaciones", "A.CODEMPRESA = ", "", _
        "", "P.NUMPROVEEDOR", "Codigo", "LTRIM(STR(A.TOTALDONACION,18,0)) ", _
        "Donacion", "RTRIM(P.APELLIDO) + ' ' + RTRIM(P.NOMBRE)", "Tipo", "", "", "")

        If Campo_clave_tablas <> "0" Then
            TextBox1.Tag = Campo_clave_tablas
            TextBox1.Text = Campo_numero_tablas
            ' Shows the chosen record and sets CargarDatos, so the next navigation reloads the
            ' full list.
            AsignarDataBindsBuscar(Val(TextBox1.Tag))
            CargarDatos = True
        End If

    End Sub

    ''' <summary>
    ''' Reloads the list only when CargarDatos is set and then clears the flag, so repeated calls
    ''' between saves cost nothing.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            Me.dtCodigo.Rows.Clear()
            'leemos la sucursal que le pertenece al usuario
            If SucCodigoPertenece = "NULL" Then

                dtCodigo = sentApoyoSocial.DsRecorrerCodigoDon(EmpCodigo)
            Else
                ' Both branches load the same code list; a user tied to a branch office only gets
                ' the office field made read-only.
                txtNumSucursal.ReadOnly = True

            End If
            dtCodigo = sentApoyoSocial.DsRecorrerCodigoDon(EmpCodigo)

            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Binds TextBox1.Tag to the current dtCodigo row to get the donation code, loads that
    ''' donation's header into dtDescripcion, and binds each control to copy its values in.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        TextBox1.DataBindings.Add(New Binding("Tag", dtCodigo, "CODDONACION"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = sentApoyoSocial.DsRecorrerDescripcionDon(Val(TextBox1.Tag), EmpCodigo)

        TextBox9.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        TextBox9.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPROVEEDOR"))
        Label19.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPROVEEDOR"))

        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMDONACION"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAEMISION"))
        Fecha2.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAVCTO"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCLIENTE"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCLIENTE"))
        TextBox6.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODMONEDA"))
        TextBox6.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMMONEDA"))
        Label10.DataBindings.Add(New Binding("Text", dtDescripcion, "DESMONEDA"))
        TextBox2.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODPRODUCTO"))
        TextBox2.DataBindings.Add(New Binding("Text", dtDescripcion, "CODIGOBARRA"))
        Label7.DataBindings.Add(New Binding("Text", dtDescripcion, "DESPRODUCTO"))

        TxtMoneda5.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDONACION"))

        TxtMoneda19.DataBindings.Add(New Binding("Text", dtDescripcion, "TOTALDONACION"))
        ' TextoSQL reformats the total that was just bound into the currency boxes, and
        ' DecimalMoneda then applies the currency's decimals.
        TxtMoneda5.TextoSQL(TxtMoneda5.Text)
        TxtMoneda19.TextoSQL(TxtMoneda19.Text)
        DecimalMoneda()

        Label12.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODUSUARIO"))
        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        ' Clearing the bindings again leaves the copied values in the controls but detaches them,
        ' so later edits are not written back to dtDescripcion or dtCodigo.
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()
        ' The detail lines are loaded last, after the header values are in place.
        CargarDetalle()
    End Sub

End Class
End Namespace

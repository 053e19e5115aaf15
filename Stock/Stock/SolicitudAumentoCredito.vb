' Windows Forms screen for requests to raise a client's credit limit and change its payment days,
' with approve, reject and unblock actions on a saved request. Browsing uses two tables: dtCodigo
' lists request codes for the navigation buttons, and for the current code AsignarDataBinds loads
' a detail row into dtDescripcion, copies it into the controls through temporary bindings, and
' then removes those bindings. Two properties of cmdGrabar act as shared mode flags: when it is
' enabled a request is being edited, and the caption "&Grabar Mod." marks a modification rather
' than a new request. The form's Tag chooses between browse mode and a mode that starts a new
' request pre-filled from public fields set by the form that opens it. Window state and gradient
' colors are kept per form in ElriVo.xml, read on load and written on closing.
Imports Funcion.Funcion
Imports BD
Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports MetroFramework.Forms
Imports MetroFramework.Components
Imports MetroFramework
Namespace Stock
Partial Public Class SolicitudAumentoCredito
    ''' <summary>
    ''' Inserts, deletes, the three approval actions and both table loads go through this object;
    ''' the other checks query the database directly through funcion.ExecuteScalar.
    ''' </summary>
    Dim sentSolicitudAumentoCredito As New SentSolicitudCredito.sentSolicitudAumentoCredito()
    ''' <summary>
    ''' When True, the next VerificarDatos reloads dtCodigo. It starts True so the first navigation
    ''' loads the list, and saving, cancelling and deleting set it back to True so the list picks up
    ''' their changes.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Request codes of the company, one row per request, walked by the form's BindingContext for
    ''' first, previous, next and last; only CODSOLICITUD of the current row is read.
    ''' </summary>
    Dim dtCodigo As DataTable
    ''' <summary>
    ''' Detail of the single request on screen, replaced by AsignarDataBinds and
    ''' AsignarDataBindsBuscar; controls are bound to it only while those methods run.
    ''' </summary>
    Dim dtDescripcion As DataTable
    Dim tipo As Integer
    ''' <summary>
    ''' The opening form sets these before it shows this form with a non-zero Tag; CargarDatosSoli
    ''' copies them into the client, date and seller boxes of the new request.
    ''' </summary>
    Public SolicitudDesbloqueo_txtCliente_tag As String
    Public SolicitudDesbloqueo_txtCliente_Text As String
    Public SolicitudDesbloqueo_txtFecha_Text As Date
    Public SolicitudDesbloqueo_txtVendedor_Tag As String
    Public SolicitudDesbloqueo_txtVendedor_Text As String

    ''' <summary>
    ''' Names of the two gradient colors, stored on each color change and written back to ElriVo.xml
    ''' by _Closing.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
#Region "Formulario"

#Region "Inicio del Formulario"
    Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Menus"

    ''' <summary>
    ''' Both color pickers share this handler. It repaints the gradient and records the current
    ''' names of both colors, not only the one that changed, so _Closing can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
ByVal e As EventArgs) Handles TopLeftColor.ColorChanged,  _
    BottomRightColor.ColorChanged
        Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from the top-left color to the
    ''' bottom-right color across the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim TheBrush As Brush = Nothing
        ' A zero-sized client area, as when the form is minimized, makes the gradient brush
        ' constructor throw; the empty Catch skips painting in that case, and Finally disposes the
        ' brush whenever one was created.
        Try
            TheBrush = New LinearGradientBrush( _
            ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(TheBrush, _
    ClientRectangle)
        Catch
        Finally
            If TheBrush IsNot Nothing Then
                TheBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient depends on the client size, so a resize forces a full repaint instead of
    ''' painting only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, _
    ByVal e As EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

#End Region

#Region "Propiedades Worispace"

    ''' <summary>
    ''' Reads per-form settings from ElriVo.xml beside the running assembly. Under
    ''' configuration/Usuario, an add entry keyed by the form name with value "1" opens maximized,
    ''' and keys with the suffixes Color1 and Color2 hold the gradient color names.
    ''' </summary>
    Private Sub Configuraciones()
        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim path As String = assem.Location
        Dim file As String = path
        file = System.IO.Path.GetDirectoryName(path)
        Dim xmlFile As System.IO.FileInfo = New FileInfo(file & "\ElriVo.xml")
        Dim pdom As New Xml.XmlDocument
        ' Load throws if ElriVo.xml is missing, and the loop fails if the configuration or Usuario
        ' element is absent, so the form's load depends on that file and both elements being
        ' present.
        pdom.Load(xmlFile.FullName)
        Dim i As Xml.XmlNode
        For Each i In pdom.Item("configuration").Item("Usuario")
            If i.Name = "add" Then
                If i.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If i.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If i.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(i.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If i.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(i.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If


        Next
    End Sub

    ''' <summary>
    ''' Saves the layout by rewriting entries that already exist in ElriVo.xml. The form-name key
    ''' gets "1" when the form closes maximized and "0" otherwise, and the Color1 and Color2 keys
    ''' get the names last stored by ColorChanged. No key is added, and the file is saved even when
    ''' nothing matched.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, _
        ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim assem As Assembly = Assembly.GetExecutingAssembly()
        Dim path As String = assem.Location
        Dim file As String = path
        file = System.IO.Path.GetDirectoryName(path)
        Dim xmlFile As System.IO.FileInfo = New FileInfo(file & "\ElriVo.xml")
        Dim pdom As New Xml.XmlDocument
        pdom.Load(xmlFile.FullName)
        Dim i As Xml.XmlNode
        For Each i In pdom.Item("configuration").Item("Usuario")
            If i.Name = "add" Then
                If i.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        i.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        i.Attributes.GetNamedItem("value").Value = "0"

                    End If
                End If

                If i.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    i.Attributes.GetNamedItem("value").Value = Color1
                End If

                If i.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    i.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If


        Next
        pdom.Save(xmlFile.FullName)


    End Sub
#End Region

#Region "Salir del formulario"

    ''' <summary>
    ''' Texto attaches this to the form's KeyPress. Character 27 is Escape, which closes the form
    ''' and so also runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, _
            ByVal e As KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If Keyascii = 27 Then
            Me.Close()
        End If
    End Sub

#End Region

#Region "Habilitar Botones"

    ''' <summary>
    ''' Browse mode turns the record and navigation buttons on and save and cancel off. Several
    ''' handlers read cmdGrabar.Enabled as the edit-mode flag, so this also switches off their
    ''' Validated checks and changes how Button1 behaves.
    ''' </summary>
    Private Sub HabilitarBotones()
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

#End Region

#Region "Deshabilitar Botones"

    ''' <summary>
    ''' Edit mode, the inverse of HabilitarBotones: only save and cancel stay available, so
    ''' navigation cannot leave a request that is being entered or modified.
    ''' </summary>
    Private Sub DeshabilitarBotones()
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

#End Region

#Region "Verificar Datos"

    ''' <summary>
    ''' Reloads dtCodigo only when CargarDatos is set, so repeated navigation reuses the loaded
    ''' list. The table must already exist, which Texto ensures before the first call. After a
    ''' reload the new table's position starts at zero, so AsignarDataBinds shows the first request.
    ''' </summary>
    Private Sub VerificarDatos()
        If CargarDatos = True Then
            dtCodigo.Rows.Clear()
            dtCodigo = sentSolicitudAumentoCredito.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub

#End Region

#Region "Limpiar"

    ''' <summary>
    ''' Resets the entry fields for a new request. Tags that hold database codes are set to 0, and
    ''' Eliminar reads a 0 request tag as no request loaded.
    ''' </summary>
    Private Sub Limpiar()

        txtSolicitud.Tag = 0
        txtSolicitud.Text = ""
        txtVendedor.Text = ""
        txtFecha.Text = ""
        txtObservacionAut.Text = ""
        txtObservacionVendedor.Text = ""
        txtCliente.Text = ""
        txtCliente.Tag = 0
        txtFechaAut.Text = ""
        txtFechaAut.Tag = 0
        txtUsuarioAut.Text = ""
        txtUsuarioAut.Tag = 0
        txtSaldo.Text = 0
        Label16.Text = ""
        Label13.Text = ""
        txtDias.Text = ""
        txtDiasFecha.Text = ""
        txtDiasUsuario.Text = ""
        txtLimiteNuevo.Text = ""
        txtCreditoAnterior.Text = ""
    End Sub

    ''' <summary>
    ''' Partial reset for the pre-filled mode. It clears the observations, the seller and client
    ''' names, the days and the new limit, and leaves the request number, the date and the
    ''' authorization fields untouched.
    ''' </summary>
    Private Sub Limpiar2()

        txtObservacionAut.Text = ""
        txtObservacionVendedor.Text = ""
        Label16.Text = ""
        Label13.Text = ""
        txtDias.Text = ""
        txtLimiteNuevo.Text = ""

    End Sub
#End Region

#Region "Texto"

    ''' <summary>
    ''' Must run before the first VerificarDatos or AsignarDataBinds, because it creates the two
    ''' tables whose rows they clear. It also sets captions, tooltips, the decimal places of the
    ''' new-limit box and the Escape handler; _Load calls it once per load.
    ''' </summary>
    Private Sub Texto()

        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")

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
        txtLimiteNuevo.TxtMonedaDecimales = CANDECIMALESCANTIDAD


        Tool1.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool1.SetToolTip(cmdModificar, "Modifica un registro")
        Tool1.SetToolTip(cmdGrabar, "Graba los datos introducidos")
        Tool1.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool1.SetToolTip(cmdEliminar, "Elimina un registro")

        Tool1.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool1.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool1.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool1.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool1.SetToolTip(cmdBuscar, "Busca registros")

        AddHandler Me.KeyPress, AddressOf Salir

    End Sub

#End Region

#Region "Load Formulario"

    ''' <summary>
    ''' Cargarcombobox runs first in both modes because AsignarDataBinds selects combo items by
    ''' index. With Tag 0 the form opens in browse mode on the last request; any other Tag hides the
    ''' navigation panels and starts a new request from the public fields.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cargarcombobox()
        If Me.Tag = 0 Then

            Panel6.Visible = True
            Panel6.Enabled = True

            Panel1.Visible = True
            Panel1.Enabled = True
            Limpiar()
            AsignarEventos(Me)
            Texto()
            Configuraciones()
            HabilitarBotones()
            VerificarDatos()
            Ultimo()
        Else
            Panel6.Visible = False
            Panel6.Enabled = False
            Panel1.Visible = False
            Panel1.Enabled = False
            AsignarEventos(Me)
            Texto()
            Configuraciones()
            HabilitarBotones()
            Limpiar2()
            ' Nuevo switches to edit mode before CargarDatosSoli runs, so the Validated handlers
            ' it calls perform their edit-mode work and load the client's days.
            Nuevo()
            txtVendedor.Focus()
            CargarDatosSoli()
        End If

    End Sub
#End Region

#End Region

#Region "Botonera"
    ''' <summary>
    ''' The day options must stay in this order: AsignarDataBinds maps DIASPLAZO values 0, 30, 60,
    ''' 90 and 120 to indexes 0 to 4, and Grabar rejects the 0 entry.
    ''' </summary>
    Sub Cargarcombobox()
        ComboBox1.Items.Add(0)
        ComboBox1.Items.Add(30)
        ComboBox1.Items.Add(60)
        ComboBox1.Items.Add(90)
        ComboBox1.Items.Add(120)
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Copies the caller's values into the controls and then calls the two Validated handlers
    ''' directly, so the seller and client names are looked up and, since the form is in edit mode,
    ''' the client's due days are loaded into txtDias.
    ''' </summary>
    Sub CargarDatosSoli()
        txtCliente.Tag = SolicitudDesbloqueo_txtCliente_tag
        txtCliente.Text = SolicitudDesbloqueo_txtCliente_Text
        txtFecha.Text = SolicitudDesbloqueo_txtFecha_Text
        txtVendedor.Tag = SolicitudDesbloqueo_txtVendedor_Tag
        txtVendedor.Text = SolicitudDesbloqueo_txtVendedor_Text
        txtCliente_Validated(Nothing, Nothing)
        txtVendedor_Validated(Nothing, Nothing)

    End Sub
    Public Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub


    Private Sub cmdPrimero_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
    Private Sub cmdReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        infVendedor()
    End Sub
#Region "Funcionalidad de los Botones"
#Region "Nuevo Click"

    ''' <summary>
    ''' Starts a new request: edit mode, cleared fields, and a proposed request number for the
    ''' current company.
    ''' </summary>
    Private Sub Nuevo()
        DeshabilitarBotones()
        Limpiar()

        ' In pre-filled mode Panel1 stays hidden during entry; AsignarDataBinds shows it again
        ' once a saved request is displayed.
        If Me.Tag = 1 Then
            Panel1.Visible = False
        End If


        ' The proposed number is the highest numeric NUMSOLICITUD of the company plus one. With
        ' existing numbers 7 and 12 it proposes 13; with none, ISNULL turns the missing maximum
        ' into 0 and it proposes 1.
        txtSolicitud.Text = funcion.ExecuteScalar("SELECT  isnull(MAX(CAST(NUMSOLICITUD AS NUMERIC)),0)  + 1 FROM SOLICITUDAUMENTOCREDITO WHERE CODEMPRESA = " & EmpCodigo & " ")
        txtVendedor.Focus()
    End Sub

#End Region

#Region "Modificar Click"

    ''' <summary>
    ''' Keeps the displayed values and switches to edit mode. The number becomes read-only, and the
    ''' changed save caption is the flag that Grabar and Cancelar test to tell a modification from a
    ''' new request.
    ''' </summary>
    Private Sub Modificar()
        txtSolicitud.ReadOnly = True
        DeshabilitarBotones()
        cmdGrabar.Text = "&Grabar Mod."

        txtVendedor.Focus()

    End Sub

#End Region

#Region "Grabar Click"

    ''' <summary>
    ''' The checks run in order and stop at the first failure, focusing the field at fault: request
    ''' number, then seller, then client, then a non-zero day option. Only the caption "&amp;Grabar"
    ''' leads to Insertar; after a successful save the form returns to browse mode.
    ''' </summary>
    Private Sub Grabar()

        If txtSolicitud.Text.Trim = "" Then
            Mensaje("Ingrese un código")
            txtSolicitud.Focus()
        Else
            If txtVendedor.Text.Trim = "" Then
                Mensaje("Ingrese una Descripción")
                txtVendedor.Focus()
            Else
                If txtCliente.Text.Trim = "" Then
                    Mensaje("Ingrese un nro de cedula")
                    txtCliente.Focus()
                Else
                    ' SelectedItem holds the integer added by Cargarcombobox, so the 0-day option
                    ' fails this check and 30, 60, 90 or 120 pass.
                    If ComboBox1.SelectedItem = 0 Then
                        Mensaje("Ingrese una cantidad de dias mayor a 0")
                        ComboBox1.Focus()
                        ComboBox1.SelectedIndex = 0
                    Else
                        ' An empty new limit is sent as 0, and an empty previous credit is shown
                        ' as 0.
                        If txtLimiteNuevo.Text = "" Then
                            txtLimiteNuevo.Text = 0
                        End If
                        If txtCreditoAnterior.Text = "" Then
                            txtCreditoAnterior.Text = 0
                        End If
                        If cmdGrabar.Text = "&Grabar" Then


                            ' The seller and client are sent as the database codes held in Tag,
                            ' not their visible numbers. Val turns a missing authorization tag
                            ' into 0. Every dot is removed from the limit, so "1.500.000" is sent
                            ' as "1500000". The chosen day option is the last argument.
                            If sentSolicitudAumentoCredito.Insertar(txtSolicitud.Text, CType(txtVendedor.Tag, String), CType(txtCliente.Tag, String), txtFecha.Text, _
                                        CType(txtObservacionVendedor.Text, String), _
                                        txtObservacionAut.Text, CType(Val(txtFechaAut.Tag), String), CType(Val(txtUsuarioAut.Tag), String), _
                                        txtLimiteNuevo.Text.Replace(".", ""), UsuCodigo, EmpCodigo, ComboBox1.SelectedItem) = True Then
                                Mensaje("Registro guardado correctamente")
                            Else
                                Mensaje("El registro no se ha guardado")
                                ' When the insert fails the form stays in edit mode with the
                                ' entered data, so the user can retry or cancel.
                                Exit Sub
                            End If
                        Else
                        End If
                        txtSolicitud.ReadOnly = False
                        HabilitarBotones()
                        cmdNuevo.Focus()
                        CargarDatos = True
                        ' After a modification only the caption is restored. After a new insert
                        ' the fields are cleared, the list is reloaded, and the display moves to
                        ' the last row of the reloaded list.
                        If cmdGrabar.Text = "&Grabar Mod." Then
                            cmdGrabar.Text = "&Grabar"
                        Else
                            Limpiar()
                            VerificarDatos()
                            Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
                            AsignarDataBinds()
                        End If
                    End If
                End If
            End If
        End If

    End Sub

#End Region

#Region "Cancelar Click"

    ''' <summary>
    ''' Leaves edit mode without writing to the database. Cancelling a modification keeps the edited
    ''' values on screen. Cancelling a new request clears the fields and, with CargarDatos set,
    ''' reloads the list and shows its first row.
    ''' </summary>
    Private Sub Cancelar()

        txtSolicitud.ReadOnly = False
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

#End Region

#Region "Eliminar Click"

    ''' <summary>
    ''' Only a loaded request (non-zero Tag) can be deleted, and only while none of its three
    ''' decisions has been recorded: credit limit, payment days or unblocking. Each query stops at
    ''' the first non-null column it finds. The user must then confirm with Yes in frmMensaje.
    ''' </summary>
    Private Sub Eliminar()

        If CType(Val(txtSolicitud.Tag), Double) <> 0 Then
            Dim Msg As New frmMensaje

            If funcion.ExecuteScalar("SELECT 1 FROM SOLICITUDAUMENTOCREDITO WHERE CODSOLICITUD = " & txtSolicitud.Tag & " AND APROBADO IS NOT NULL") = "1" Then
                Mensaje("No se puede eliminar una Solicitud que ya cuenta con Autorización")
                Exit Sub
            Else
                If funcion.ExecuteScalar("SELECT 1 FROM SOLICITUDAUMENTOCREDITO WHERE CODSOLICITUD = " & txtSolicitud.Tag & " AND APROBADODIAS IS NOT NULL") = "1" Then
                    Mensaje("No se puede eliminar una Solicitud que ya cuenta con Autorización")
                    Exit Sub
                Else
                    If funcion.ExecuteScalar("SELECT 1 FROM SOLICITUDAUMENTOCREDITO WHERE CODSOLICITUD = " & txtSolicitud.Tag & " AND DESBLOQUEADO IS NOT NULL") = "1" Then
                        Mensaje("No se puede eliminar una Solicitud que ya cuenta con Autorización")
                        Exit Sub
                    Else

                        Msg.lblMensaje.Text = "¿Está seguro de eliminar este registro?"
                        Msg.ShowDialog()

                        If Msg.DialogResult = DialogResult.Yes Then

                            ' After a delete the list is reloaded, so the deleted code drops out
                            ' of navigation, and the first remaining request is shown.
                            If sentSolicitudAumentoCredito.Eliminar(Val(txtSolicitud.Tag), txtSolicitud.Text, txtVendedor.Text, UsuCodigo, EmpCodigo) = True Then
                                Limpiar()
                                CargarDatos = True
                                VerificarDatos()
                                Mensaje("Registro Eliminado")
                            Else
                                Mensaje("Registro no fue Eliminado")
                            End If
                        End If
                    End If
                End If
            End If
        End If
        cmdNuevo.Focus()

    End Sub

#End Region

#Region "Primero Click"

    ''' <summary>
    ''' Each navigation method first lets VerificarDatos reload the list if needed, then moves the
    ''' position of dtCodigo that the form shares, and then redisplays the detail.
    ''' </summary>
    Private Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() = 0
        AsignarDataBinds()
    End Sub

#End Region

#Region "Anterior Click"

    Private Sub Anterior()
        VerificarDatos()
        ' The currency manager keeps Position between 0 and Count - 1, so previous on the first
        ' request and next on the last leave the position where it was.
        Me.BindingContext(dtCodigo).Position() -= 1
        AsignarDataBinds()
    End Sub

#End Region

#Region "Siguiente Click"

    Private Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() += 1
        AsignarDataBinds()
    End Sub

#End Region

#Region "Ultimo Click"

    Private Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position() = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

#End Region

#Region "Buscar Click"

    ''' <summary>
    ''' Searches the request table, listing each request's date in day/month/year form (style 103)
    ''' and the client's full name. The chosen code comes back in Campo_clave_tablas, and 0 means
    ''' nothing was chosen, which leaves the display as it was.
    ''' </summary>
    Private Sub Buscar()
        Buscar_Tabla("SOLICITUDAUMENTOCREDITO S ", _
                     " CONVERT(VARCHAR,S.FECHASOLICITUD,103) ", _
                     "S.CODSOLICITUD", "S.NUMSOLICITUD", "Buscar Solicitud", "", "", "", "(SELECT LTRIM(RTRIM(C.NOMBRE + ' ' +C.APELLIDO)) FROM CLIENTES C WHERE CODCLIENTE = S.CODCLIENTE)", "CLIENTE", "", "", "", "", "", "", "")
        If Campo_clave_tablas <> 0 Then
            txtSolicitud.Tag = Campo_clave_tablas
            ' Loads the request by its code directly without moving the position in dtCodigo, so
            ' the next navigation continues from the position held before the search.
            AsignarDataBindsBuscar(Campo_clave_tablas)
        End If
    End Sub

#End Region
#End Region
#End Region

#Region "DataBind"

#Region "Limpiar DataBind"

    ''' <summary>
    ''' Removing the bindings leaves the values already copied into the controls. This is how the
    ''' display methods fill the form without linking later edits back to the tables.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.DataBindings.Clear()
        txtSolicitud.DataBindings.Clear()
        txtVendedor.DataBindings.Clear()
        txtFecha.DataBindings.Clear()
        txtObservacionAut.DataBindings.Clear()
        txtObservacionVendedor.DataBindings.Clear()
        txtCliente.DataBindings.Clear()
        txtSaldo.DataBindings.Clear()
        txtCreditoAnterior.DataBindings.Clear()
        txtFechaAut.DataBindings.Clear()
        txtUsuarioAut.DataBindings.Clear()
        txtLimiteNuevo.DataBindings.Clear()
        txtCreditoAnterior.DataBindings.Clear()
        txtDias.DataBindings.Clear()
        txtDiasFecha.DataBindings.Clear()
        txtDiasUsuario.DataBindings.Clear()
        lblEstadoDias.DataBindings.Clear()
        Label16.DataBindings.Clear()
        Label13.DataBindings.Clear()
        lblEstado.DataBindings.Clear()
    End Sub

#End Region

#Region "AsignarDataBinds"

    ''' <summary>
    ''' First binds txtSolicitud.Tag to the current row of dtCodigo, which copies its CODSOLICITUD
    ''' into Tag, and that code selects the detail row loaded into dtDescripcion. The other controls
    ''' are then bound to the detail row, the status labels and day option are derived from it, and
    ''' every binding is removed at the end, leaving plain values.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        txtSolicitud.DataBindings.Add(New Binding("Tag", dtCodigo, "CODSOLICITUD"))
        dtDescripcion.Rows.Clear()
        dtDescripcion = sentSolicitudAumentoCredito.DsRecorrerDescripcion(Val(txtSolicitud.Tag))
        txtSolicitud.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSOLICITUD"))
        txtSolicitud.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODSOLICITUD"))
        txtVendedor.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        txtVendedor.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODVENDEDOR"))
        Label13.DataBindings.Add(New Binding("TEXT", dtDescripcion, "DESVENDEDOR"))

        Label16.DataBindings.Add(New Binding("TEXT", dtDescripcion, "CLIENTE"))
        txtCreditoAnterior.DataBindings.Add(New Binding("Text", dtDescripcion, "LIMITEANTERIOR"))
        txtLimiteNuevo.DataBindings.Add(New Binding("Text", dtDescripcion, "NUEVOLIMITE"))
        txtSaldo.DataBindings.Add(New Binding("text", dtDescripcion, "SALDOALAPROBAR"))

        ' APROBADO is only read when a new limit was requested. The limit is rounded to whole
        ' units with banker's rounding: 0.4 and 0.5 both give 0 and show "No solicitado", while
        ' 1.5 gives 2 and reads the status. An empty limit also shows "No solicitado".
        If txtLimiteNuevo.Text.Trim <> "" AndAlso Math.Round(CType(txtLimiteNuevo.Text, Decimal), 0) <> 0 Then
            lblEstado.DataBindings.Add(New Binding("tag", dtDescripcion, "APROBADO"))
            ' APROBADO codes: 2 is pending, 0 rejected, 1 approved. Any other value leaves the
            ' text shown for the previous request.
            If lblEstado.Tag = 2 Then
                lblEstado.Text = "Pendiente"
            ElseIf lblEstado.Tag = 0 Then
                lblEstado.Text = "Rechazado"
            ElseIf lblEstado.Tag = 1 Then
                lblEstado.Text = "Aprobado"
            End If
        Else
            lblEstado.Text = "No solicitado"
        End If

        ' The payment-days status uses the same codes from APROBADODIAS and is read whether or not
        ' a new limit was requested.
        lblEstadoDias.DataBindings.Add(New Binding("tag", dtDescripcion, "APROBADODIAS"))
        If lblEstadoDias.Tag = 2 Then
            lblEstadoDias.Text = "Pendiente"
        ElseIf lblEstadoDias.Tag = 0 Then
            lblEstadoDias.Text = "Rechazado"
        ElseIf lblEstadoDias.Tag = 1 Then
            lblEstadoDias.Text = "Aprobado"
        End If

        txtFecha.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHASOLICITUD"))
        txtObservacionAut.DataBindings.Add(New Binding("Text", dtDescripcion, "OBS"))
        txtObservacionVendedor.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACIONVENDEDOR"))
        txtCliente.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        txtCliente.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODCLIENTE"))

        txtFechaAut.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAPROBACION"))
        txtDiasFecha.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAUTORIZADODIAS"))


        txtUsuarioAut.DataBindings.Add(New Binding("Text", dtDescripcion, "AUTORIZANTE"))

        txtDiasUsuario.DataBindings.Add(New Binding("Text", dtDescripcion, "AUTORIZANTEDIAS"))
        txtDias.DataBindings.Add(New Binding("Text", dtDescripcion, "DIASPLAZO"))
        ' Maps the stored day count to the index order set by Cargarcombobox. A value outside the
        ' five options selects the 0-day entry, which Grabar would refuse if the record were saved
        ' as is.
        Select Case txtDias.Text
            Case 0
                ComboBox1.SelectedIndex = 0
            Case 30
                ComboBox1.SelectedIndex = 1
            Case 60
                ComboBox1.SelectedIndex = 2
            Case 90
                ComboBox1.SelectedIndex = 3
            Case 120
                ComboBox1.SelectedIndex = 4
            Case Else
                ComboBox1.SelectedIndex = 0
        End Select

        ' In pre-filled mode Nuevo hid Panel1, and it reappears once a stored request is on
        ' screen.
        If Me.Tag = 1 Then
            Panel1.Visible = True

        End If
        txtLimiteNuevo.TextoSQL(txtLimiteNuevo.Text)
        txtCreditoAnterior.TextoSQL(txtCreditoAnterior.Text)
        txtSaldo.TextoSQL(txtSaldo.Text)
        ' Unbinding last keeps the copied values, so later typing or the next load into
        ' dtDescripcion does not go through these bindings.
        LimpiarDatabinds()
    End Sub

#End Region


    ''' <summary>
    ''' Gives the same display as AsignarDataBinds for a code passed in, without reading the current
    ''' row of dtCodigo and without showing Panel1. Buscar and Button4 use it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro As Long)
        LimpiarDatabinds()

        dtDescripcion.Clear()
        dtDescripcion = sentSolicitudAumentoCredito.DsRecorrerDescripcion(parametro)
        txtSolicitud.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSOLICITUD"))
        txtSolicitud.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODSOLICITUD"))
        txtVendedor.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        txtVendedor.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODVENDEDOR"))
        Label13.DataBindings.Add(New Binding("TEXT", dtDescripcion, "DESVENDEDOR"))
        Label16.DataBindings.Add(New Binding("TEXT", dtDescripcion, "CLIENTE"))
        txtCreditoAnterior.DataBindings.Add(New Binding("Text", dtDescripcion, "LIMITEANTERIOR"))
        txtLimiteNuevo.DataBindings.Add(New Binding("Text", dtDescripcion, "NUEVOLIMITE"))
        txtSaldo.DataBindings.Add(New Binding("text", dtDescripcion, "SALDOALAPROBAR"))
        If txtLimiteNuevo.Text.Trim <> "" AndAlso Math.Round(CType(txtLimiteNuevo.Text, Decimal), 0) <> 0 Then
            lblEstado.DataBindings.Add(New Binding("tag", dtDescripcion, "APROBADO"))
            If lblEstado.Tag = 2 Then
                lblEstado.Text = "Pendiente"
            ElseIf lblEstado.Tag = 0 Then
                lblEstado.Text = "Rechazado"
            ElseIf lblEstado.Tag = 1 Then
                lblEstado.Text = "Aprobado"
            End If
        Else
            lblEstado.Text = "No solicitado"
        End If

        lblEstadoDias.DataBindings.Add(New Binding("tag", dtDescripcion, "APROBADODIAS"))
        If lblEstadoDias.Tag = 2 Then
            lblEstadoDias.Text = "Pendiente"
        ElseIf lblEstadoDias.Tag = 0 Then
            lblEstadoDias.Text = "Rechazado"
        ElseIf lblEstadoDias.Tag = 1 Then
            lblEstadoDias.Text = "Aprobado"
        End If

        txtFecha.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHASOLICITUD"))
        txtObservacionAut.DataBindings.Add(New Binding("Text", dtDescripcion, "OBS"))
        txtObservacionVendedor.DataBindings.Add(New Binding("Text", dtDescripcion, "OBSERVACIONVENDEDOR"))
        txtCliente.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCLIENTE"))
        txtCliente.DataBindings.Add(New Binding("TAG", dtDescripcion, "CODCLIENTE"))


        txtFechaAut.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAPROBACION"))
        txtUsuarioAut.DataBindings.Add(New Binding("Text", dtDescripcion, "AUTORIZANTE"))
        txtDiasFecha.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAAUTORIZADODIAS"))
        txtDiasUsuario.DataBindings.Add(New Binding("Text", dtDescripcion, "AUTORIZANTEDIAS"))
        txtDias.DataBindings.Add(New Binding("Text", dtDescripcion, "DIASPLAZO"))
        Select Case txtDias.Text
            Case 0
                ComboBox1.SelectedIndex = 0
            Case 30
                ComboBox1.SelectedIndex = 1
            Case 60
                ComboBox1.SelectedIndex = 2
            Case 90
                ComboBox1.SelectedIndex = 3
            Case 120
                ComboBox1.SelectedIndex = 4
            Case Else
                ComboBox1.SelectedIndex = 0
        End Select


        txtLimiteNuevo.TextoSQL(txtLimiteNuevo.Text)
        txtCreditoAnterior.TextoSQL(txtCreditoAnterior.Text)
        txtSaldo.TextoSQL(txtSaldo.Text)
        LimpiarDatabinds()
    End Sub
#End Region

#Region "KeyPress"

    ''' <summary>
    ''' The KeyPress handlers share one pattern. A character not in StringCadena is set to 0 and
    ''' swallowed, Enter (13) moves focus to the next field in entry order, and in some fields '*'
    ''' (42) starts a lookup or fills a value and is then swallowed.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtSolicitud.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                txtVendedor.Focus()
            End If

        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtVendedor.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                txtCliente.Focus()
            End If

            ' Seller lookup, which also lists the related user name. A non-zero code from the
            ' search puts the seller's code in Tag, the seller's number in Text and the seller's
            ' name in Label13.
            If Keyascii = 42 Then
                Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", _
                                "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> 0 Then
                    txtVendedor.Tag = Campo_clave_tablas
                    txtVendedor.Text = Campo_numero_tablas
                    Label13.Text = Campo_descripcion_tablas
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtFecha.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                txtLimiteNuevo.Focus()
            End If
            If Keyascii = 42 Then
                e.Handled = True
                ' '*' puts today's date from the local clock into the box; txtFecha_Validated
                ' later checks that date against the server date.
                txtFecha.Text = Now.Date

            End If

        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                txtObservacionVendedor.Focus()
            End If

        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtObservacionVendedor.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                cmdGrabar.Focus()
            End If

        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtCliente.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                txtFecha.Focus()
            End If
            If Keyascii = 42 Then
                ' Client lookup that shows name, ID number, RUC and entry date. A selection fills
                ' the client's code, number and name, and txtCliente_Validated later loads the
                ' client's days.
                Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
                If Campo_clave_tablas <> 0 Then
                    txtCliente.Tag = Campo_clave_tablas
                    txtCliente.Text = Campo_numero_tablas
                    Label16.Text = Campo_descripcion_tablas
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtFechaAut.KeyPress

        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                txtUsuarioAut.Focus()
            End If

            If Keyascii = 42 Then
                ' This box takes a user. The search stores the chosen user's code in Tag and puts
                ' that user's DESUSUARIO name for the company in Text.
                Buscar_Tabla("USUARIO", "DESUSUARIO", "CODUSUARIO", "CODUSUARIO", "Buscar Usuario", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> 0 Then
                    txtFechaAut.Tag = Campo_clave_tablas
                    txtFechaAut.Text = funcion.Descripcion_Tabla("DESUSUARIO", "USUARIO", "CODUSUARIO", Campo_clave_tablas, EmpCodigo)
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtUsuarioAut.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                txtLimiteNuevo.Focus()
            End If
            If Keyascii = 42 Then
                ' Supervisor lookup: the code goes to Tag and the supervisor number to Text.
                ' Grabar sends the Tag through Val.
                Buscar_Tabla("SUPERVISORVENTA", "DESCRIPCION", "CODSUPERVISOR", "NUMSUPERVISOR", "Buscar Supervisor", "", "", "", "", "", "", "", "", "", "", "", "")

                If Campo_clave_tablas <> 0 Then
                    txtUsuarioAut.Tag = Campo_clave_tablas
                    txtUsuarioAut.Text = Campo_numero_tablas
                End If
                Keyascii = 0
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLimiteNuevo.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then
                txtObservacionVendedor.Focus()
            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

#End Region

#Region "KeyDown"
    ''' <summary>
    ''' Up and Down move focus between fields in a fixed order, and Handled keeps the arrow key from
    ''' also reaching the text box.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSolicitud.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtVendedor.Focus()
                e.Handled = True
            Case Keys.Down
                txtObservacionVendedor.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtVendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtSolicitud.Focus()
                e.Handled = True
            Case Keys.Down
                txtCliente.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtFecha.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCliente.Focus()
                e.Handled = True
            Case Keys.Down
                txtLimiteNuevo.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtFecha.Focus()
                e.Handled = True
            Case Keys.Down
                txtObservacionVendedor.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtObservacionVendedor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtLimiteNuevo.Focus()
                e.Handled = True
            Case Keys.Down
                txtSolicitud.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCliente.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtVendedor.Focus()
                e.Handled = True
            Case Keys.Down
                txtFecha.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtFechaAut.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtObservacionVendedor.Focus()
                e.Handled = True
            Case Keys.Down
                txtUsuarioAut.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtUsuarioAut.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtFechaAut.Focus()
                e.Handled = True
            Case Keys.Down
                txtLimiteNuevo.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLimiteNuevo.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtLimiteNuevo.Focus()
                e.Handled = True
            Case Keys.Down
                txtObservacionVendedor.Focus()
                e.Handled = True
        End Select

    End Sub
    Private Sub CheckBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                txtLimiteNuevo.Focus()
                e.Handled = True
            Case Keys.Down
                cmdGrabar.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region

#Region "Validated"
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtSolicitud.Validated
        Mensaje(funcion.crear_validated_codigo(cmdGrabar, txtSolicitud, txtVendedor, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Runs only in edit mode. The typed text is treated as a user name: a match stores that user's
    ''' code in Tag, while no match clears the box and its Tag and returns focus here. Empty text
    ''' resets Tag to 0.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtFechaAut.Validated
        If cmdGrabar.Enabled = True Then

            If txtFechaAut.Text = "" Then
                txtFechaAut.Tag = 0
            Else
                If funcion.Validar_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", txtFechaAut.Text, EmpCodigo, "") <> 0 Then

                    txtFechaAut.Tag = funcion.Descripcion_Tabla("CODUSUARIO", "USUARIO", "DESUSUARIO", txtFechaAut.Text, EmpCodigo)

                Else
                    Mensaje("Código no existe")
                    txtFechaAut.Text = ""
                    txtFechaAut.Tag = 0
                    txtFechaAut.Focus()
                End If
            End If
        End If
        
    End Sub

    Private Sub infVendedor()

        Dim dTitulo As String = "Listado de Vendedores"
        Ver = New VerInformes()
        reporte = New Reportes.infVendedor()

        reporte.SetDataSource(informe.infVendedor(tipo, dTitulo))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False

        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    Private Sub cmdReporte_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim Orden As String = InputBox("Ingrese el orden del reporte" + Chr(13) + Chr(10) + "1 Orden Alfabético" + Chr(13) + Chr(10) + "2 Orden Numerico")
            If Orden = "2" Then
                tipo = 1
            Else
                tipo = 0
            End If
        End If
    End Sub

    Private Sub TxtMoneda1_TextChanged(sender As Object, e As EventArgs) Handles txtLimiteNuevo.TextChanged

    End Sub

    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCreditoAnterior.KeyPress
        Dim Keyascii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(Keyascii)) = 0 Then
            Keyascii = 0
        Else
            If Keyascii = 13 Then


            End If
        End If
        If Keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub

    Private Sub Label13_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtFecha_TextChanged(sender As Object, e As EventArgs) Handles txtFecha.TextChanged

    End Sub

#End Region

    ''' <summary>
    ''' Decides the new credit limit of a saved request. It needs a non-zero limit and browse mode,
    ''' since a pending save means the request may not exist yet. It also needs an empty APROBADO,
    ''' so any stored decision, approved or rejected, blocks a second one.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim saldoCredito As String = ""
        Dim saldoFacturaCobrar As String = ""
        If txtLimiteNuevo.Text = "" Then
            txtLimiteNuevo.Text = 0
        End If
        If CInt(txtLimiteNuevo.Text) = 0 Then
            Mensaje("El nuevo limite debe ser mayor a 0")
            Return
        End If
        If cmdGrabar.Enabled = False Then
            If funcion.ExecuteScalar("SELECT APROBADO FROM SOLICITUDAUMENTOCREDITO WHERE CODSOLICITUD = " & txtSolicitud.Tag & " ") <> "" Then
                Mensaje("ESTA SOLICITUD YA HA SIDO APROBADA O RECHAZADA")
                Return
            Else
                If Tag = 0 Then
                    ' When the form's Tag is 0, the client's outstanding balance is fetched: the
                    ' sum of SALDOCUOTA over receivables of all the client's sales, where
                    ' installments of 200 and 350 give 550. The current limit is fetched too, and
                    ' both go to the authorization dialog.
                    saldoFacturaCobrar = funcion.ExecuteScalar("SELECT isnull(SUM(SALDOCUOTA), 0)  FROM FACTURACOBRAR WHERE CODVENTA IN (SELECT CODVENTA FROM VENTAS WHERE CODCLIENTE = " & txtCliente.Tag & " )")
                    saldoCredito = funcion.ExecuteScalar("SELECT isnull(LIMCREDITO, 0) FROM CLIENTES WHERE CODCLIENTE = " & txtCliente.Tag & " ")

                End If
                Dim mensaje1 As String = "Desea aprobar o rechazar esta solicitud."
                Dim form As New formAutorizacionCredito(mensaje1, saldoCredito, saldoFacturaCobrar)
                Dim result As DialogResult = form.ShowDialog
                Dim obs As String
                Dim estado As Byte
                ' OK approves (estado 1) and Abort rejects (estado 0), and both take the dialog's
                ' observations; Cancel leaves without saving.
                If result = Windows.Forms.DialogResult.OK Then

                    obs = form.Observaciones
                    estado = 1
                ElseIf result = Windows.Forms.DialogResult.Abort Then
                    estado = 0
                    obs = form.Observaciones
                End If
                If result = Windows.Forms.DialogResult.Cancel Then
                    Return

                End If
                Try

                    ' Both balances, the client code and the new limit are converted to numbers
                    ' here, and the Catch reports any conversion or save error as a generic
                    ' failure. On success Ultimo reloads the list and shows its last request.
                    If sentSolicitudAumentoCredito.AutorizarRechazar(txtSolicitud.Tag, obs, CDec(saldoFacturaCobrar), CDec(saldoCredito), UsuCodigo, EmpCodigo, CByte(estado), CInt(txtCliente.Tag), CDec(txtLimiteNuevo.Text)) = True Then
                        Mensaje("Solicitud autorizada exitosamente")
                        Ultimo()
                    Else
                        Mensaje("Solicitud rechazada")
                        Return

                    End If
                Catch ex As Exception
                    Mensaje("Error al procesar solicitud")
                End Try
            End If
        Else
            Mensaje("Debe existir la Solicitud para Aprobar o Rechazar")
        End If
    End Sub


    Private Sub txtVendedor_TextChanged(sender As Object, e As EventArgs) Handles txtVendedor.TextChanged

    End Sub

    ''' <summary>
    ''' Runs only in edit mode and only for text longer than one character. A valid date is
    ''' rewritten in the standard date form. Accepted dates run from three days before the server
    ''' date up to the server date; any other date is replaced by the server date.
    ''' </summary>
    Private Sub txtFecha_Validated(sender As Object, e As EventArgs) Handles txtFecha.Validated
        Dim Fecha As DateTime
        Dim Dias As Long

        If txtFecha.Text.Length > 1 Then
            If cmdGrabar.Enabled = True Then

                If txtFecha.Text = "" Then
                    Mensaje("La fecha del comprobante no puede quedar en blanco")
                    txtObservacionVendedor.Focus()
                End If

                If IsDate(txtFecha.Text) = True Then
                    txtFecha.Text = CDate(txtFecha.Text)
                Else
                    Mensaje("La fecha introducida no es válida")
                    Exit Sub
                End If
                Fecha = CType(funcion.FunFechaServidor(), Date)
                Dias = 0
                If CDate(txtFecha.Text) <> Fecha Then
                    ' Dias counts days from the entered date to the server date. If the server
                    ' date is the 10th, the 7th gives 3 and is kept, the 6th gives 4 and is
                    ' replaced, and the 12th gives -2 and is replaced as a future date.
                    Dias = DateDiff(DateInterval.Day, CDate(txtFecha.Text), Fecha)

                    If Dias > 3 Then
                        Mensaje("La diferencia de fechas no debe ser mayor a 2 dias")
                        txtFecha.Text = Fecha
                    ElseIf DateDiff(DateInterval.Day, CDate(txtFecha.Text), Fecha) < 0 Then
                        Mensaje("La fecha no puede ser mayor a la del Servidor")
                        txtFecha.Text = Fecha

                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txtCliente_TextChanged(sender As Object, e As EventArgs) Handles txtCliente.TextChanged

    End Sub

    Private Sub txtVendedor_Validated(sender As Object, e As EventArgs) Handles txtVendedor.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txtVendedor, Label13, "CODVENDEDOR", "VENDEDOR", "RTRIM(ISNULL(DESVENDEDOR, ''))", "NUMVENDEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' After the client check, in edit mode with a client number that is neither empty nor "0", the
    ''' client's DIASVENCIMIENTO is loaded into txtDias. Button2 later sends that day count for
    ''' approval.
    ''' </summary>
    Private Sub txtCliente_Validated(sender As Object, e As EventArgs) Handles txtCliente.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdGrabar, txtCliente, Label16, "CODCLIENTE", "CLIENTES", "RTRIM(ISNULL(APELLIDO, '')) + ' ' + RTRIM(ISNULL(NOMBRE, ''))", "NUMCLIENTE", EmpCodigo))
        If cmdGrabar.Enabled Then
            If txtCliente.Text.Length > 0 And (Not txtCliente.Text = "0") Then

                txtDias.Text = funcion.ExecuteScalar("SELECT DIASVENCIMIENTO FROM CLIENTES WHERE CODCLIENTE = " & txtCliente.Tag & "")
            End If

        End If
    End Sub

    Private Sub txtSolicitud_TextChanged(sender As Object, e As EventArgs) Handles txtSolicitud.TextChanged

    End Sub

    Private Sub txtObservacionVendedor_TextChanged(sender As Object, e As EventArgs) Handles txtObservacionVendedor.TextChanged

    End Sub

    ''' <summary>
    ''' Decides the requested payment days. It refuses when APROBADODIAS already holds a value. Yes
    ''' approves (1), No rejects (0) and Cancel leaves. The days sent are the current text of
    ''' txtDias, and on success the form shows the last request.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        If funcion.ExecuteScalar("SELECT APROBADODIAS FROM SOLICITUDAUMENTOCREDITO WHERE CODSOLICITUD = " & txtSolicitud.Tag & " ") <> "" Then
            Mensaje("LA SOLICITUD DE PLAZO YA HA SIDO APROBADA O RECHAZADA")
            Return
        End If
        Dim Result As MsgBoxResult = MsgBox("¿Desea Acpetar la Solicitud de Credito, el cliente se desbloqueara automaticamente " & vbCrLf & "(Aceptar= Yes)(Rechazar= No)(Cancelar= Salir)?", CType(MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, MsgBoxStyle), "Aceptar o Rechazar Dias de Plazo")

        Dim estado As Integer

        If Result = MsgBoxResult.Yes Then
            estado = 1
        ElseIf Result = MsgBoxResult.No Then
            estado = 0
        ElseIf Result = MsgBoxResult.Cancel Then
            Return
        End If

        If sentSolicitudAumentoCredito.AutorizarRechazarDias(txtSolicitud.Tag, UsuCodigo, EmpCodigo, CByte(estado), CInt(txtCliente.Tag), txtDias.Text) = True Then
            If estado = 1 Then

                Mensaje("Solicitud de plazo de días Autorizada exitosamente")
            Else
                Mensaje("Solicitud de plazo de días Rechazada exitosamente")
            End If
            Ultimo()
        Else
            Mensaje("Solicitud de plazo de días rechazada")

        End If
    End Sub

    Private Sub Label11_Click(sender As Object, e As EventArgs) Handles Label11.Click

    End Sub

    ''' <summary>
    ''' Unblocks the request's client once. A non-empty DESBLOQUEADO stops it, and only a Yes answer
    ''' goes on, which always sends estado 1.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If funcion.ExecuteScalar("SELECT DESBLOQUEADO FROM SOLICITUDAUMENTOCREDITO WHERE CODSOLICITUD = " & txtSolicitud.Tag & " ") <> "" Then
            Mensaje("LA SOLICITUD DE DESBLOQUEO YA FUE APROBADA ")
            Return
        End If

        Dim Result As MsgBoxResult = MsgBox("¿Realmente desea desbloqueara a este cliente ?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle), Nothing)
        Dim estado As Integer

        If Result = MsgBoxResult.Yes Then
            estado = 1
        Else
            Return
        End If

        If sentSolicitudAumentoCredito.AutorizarDesbloqueo(txtSolicitud.Tag, UsuCodigo, EmpCodigo, CByte(estado), CInt(txtCliente.Tag)) = True Then
            Mensaje("Cliente Desbloqueado Correctamente")
            Ultimo()
        Else
            Mensaje("Error al Desbloquear al Cliente")

        End If
    End Sub

    ''' <summary>
    ''' Converts the new limit to a whole number and rejects and clears zero or negative values.
    ''' Text that CInt cannot convert, such as an empty box, throws, and the empty Catch leaves that
    ''' text unchanged.
    ''' </summary>
    Private Sub txtLimiteNuevo_Validated(sender As Object, e As EventArgs) Handles txtLimiteNuevo.Validated
        Try


            If CInt(txtLimiteNuevo.Text) <= 0 Then
                Mensaje("El nuevo credito no puede ser menor a 0")
                txtLimiteNuevo.Text = ""
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Panel6_Paint(sender As Object, e As PaintEventArgs) Handles Panel6.Paint

    End Sub

    ''' <summary>
    ''' Reloads the detail of the request whose code is in txtSolicitud.Tag, so its statuses show
    ''' recent changes, without moving in dtCodigo.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        AsignarDataBindsBuscar(txtSolicitud.Tag)
    End Sub

    Private Sub SolicitudAumentoCredito_MdiChildActivate(sender As Object, e As EventArgs) Handles MyBase.MdiChildActivate

    End Sub
End Class
End Namespace

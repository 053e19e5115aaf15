' Windows form that records telemarketing sheets: a header with branch, sheet number, date, vendor
' and cost centre, plus a grid of detail lines, each holding a patient document and four coded
' look-ups. The form is either browsing saved sheets or editing one, and the enabled state of
' cmdGrabar is the flag the handlers use to tell the two apart. While browsing, VerificarDatos
' loads the list of sheet codes into dtCodigo, and the navigation methods move its position;
' AsignarDataBinds then copies that sheet into the header controls and rebuilds the in-memory
' detAjustes table through CargarDetalle. While editing, detail lines are typed into entry
' controls and pushed into detAjustes by MakeDataSet. Grabar then sends the header and the whole
' of detAjustes to SentPacienteTelemarketing to insert or update. The gradient background colours
' are read from and written back to an XML file beside the assembly.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports Reportes
Namespace Stock
Partial Public Class PacientesTelemarketing
    ''' <summary>
    ''' Data-access helpers for the sheet itself; the detail rows, header values and sheet codes all
    ''' go through SentPacienteTelemarketing, and these others are only held here.
    ''' </summary>
    Dim sentdetpc As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    Dim SentPacienteTelemarketing As New SentPacienteTelemarketing.PacienteTelemarketing
    Dim sentVentas As New SentVentas.Ventas
    Dim sentAjustes As New SentAjustes.Ajustes
    'Variables para guardar el color del Formulario
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' One-based number (the "Lin" value) of the detail line picked in the grid. 0 means no line is
    ''' picked; EliminarDetalle and MakeDataSet reset it to 0 once the line is used.
    ''' </summary>
    Dim Linea As Integer
    ''' <summary>
    ''' When True, the next VerificarDatos reloads dtCodigo from the database; it is set after a
    ''' save, cancel, delete or search so the list of sheets reflects the change.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Detail entry mode: 0 means the entry controls will append a new line, 2 means they are
    ''' editing line Linea (set by CargarLinea). MakeDataSet and the duplicate checks branch on it.
    ''' </summary>
    Dim EstadoDetalle As Integer
    ''' <summary>
    ''' One row per saved sheet code; its BindingContext position is the current record for Primero,
    ''' Siguiente, Anterior and Ultimo.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    ''' <summary>
    ''' Detail lines of the sheet shown or being edited, with the columns built in MakeTable; it is
    ''' the grid's data source and is passed whole to Insertar, Modificar and Eliminar.
    ''' </summary>
    Dim detAjustes As DataTable
    Dim dtDetalle As DataTable
    Dim dtDatos As DataTable
    Dim dtMoneda As DataTable
    Dim detPrecio As New DataTable
    Dim costo As Decimal
    Dim cotiproducto As Decimal
    Dim cotizacion As Decimal
    Dim cantidad As Decimal
    Dim Candecimales As Integer
    Dim Decimales As Integer
    Dim codSucursalPertenece As Long
    Dim sentFuncion As New Funcion.Funcion

#Region " Código generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' MakeTable must run before Limpiar, because Limpiar clears the rows of detAjustes and would
    ''' fail on a table that does not exist yet.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()
        MakeTable()
        Limpiar()
        Principal.AsignarEventos(Me)
        Configuraciones()
    End Sub

#End Region

    ''' <summary>
    ''' Refresh repaints the gradient through OnPaintBackground; the colour names are kept as
    ''' strings so _Closing can store them and Configuraciones can read them back with
    ''' Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        'Cuando cambie el Color, guardamos el color en la variable
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient between the two colour controls. Any
    ''' error (for example, LinearGradientBrush rejects a zero-sized rectangle when the client area
    ''' collapses) is swallowed so painting never breaks the form, and Finally disposes the brush on
    ''' every path.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        'Cuando quiera cambiar el color, pues lo cambio
        Dim gradientBrush As System.Drawing.Brush = Nothing
        Try
            gradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(gradientBrush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            If Not gradientBrush Is Nothing Then gradientBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid style on every resize; any error is ignored so resizing never interrupts
    ''' the form, and Refresh repaints the gradient for the new size.
    ''' </summary>
    Private Sub Ajustes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            MakeDataStyle()
        Catch ex As Exception
        End Try
        Me.Refresh()
    End Sub
#Region "Configuraciones de vista"

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and looks through the add entries
    ''' under configuration/Usuario. An entry whose key is this form's Name plus "Color1" or
    ''' "Color2" sets the matching colour control; if no such key exists, the designer colours stay.
    ''' </summary>
    Private Sub Configuraciones()
        'PARA SABER DESDE DONDE SE ESTA EJECUTANDO
        Dim ensamblado As System.Reflection.Assembly
        Dim ubicacionParcial As String

        ensamblado = System.Reflection.Assembly.GetExecutingAssembly()
        ubicacionParcial = ensamblado.Location
        Dim ubicacion As String = ubicacionParcial
        ubicacion = System.IO.Path.GetDirectoryName(ubicacionParcial)
        ' The file must exist beside the assembly; Load throws otherwise, and no handler here
        ' catches it.
        Dim fi As New System.IO.FileInfo(ubicacion & "\ElriVo.xml")
        Dim xmlD As New System.Xml.XmlDocument()
        xmlD.Load(fi.FullName)

        Dim ni As System.Xml.XmlNode
        For Each ni In xmlD("configuration")("Usuario")
            If ni.Name = "add" Then
                If ni.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(ni.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If ni.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(ni.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
#End Region
#Region "Configuraciones Forms"
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Nuevo()
    End Sub


    ''' <summary>
    ''' Mirror of Configuraciones: on close it rewrites the value attribute of this form's
    ''' Color1/Color2 entries with the fields ColorChanged last filled. Only existing entries are
    ''' updated, because no new add node is created, and the whole document is saved back to the
    ''' same path.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'AL SALIR SE GUARDA LOS COLORES EN EL XML
        'PARA SABER DESDE DONDE SE ESTA EJECUNTADO EL PROGAMA
        Dim ensamblado As System.Reflection.Assembly
        Dim ubicacionParcial As String
        'Guardamos la ubicación del Ensamblado
        ensamblado = System.Reflection.Assembly.GetExecutingAssembly()
        ubicacionParcial = ensamblado.Location
        Dim ubicacion As String = ubicacionParcial
        ubicacion = System.IO.Path.GetDirectoryName(ubicacionParcial)
        Dim fi As New System.IO.FileInfo(ubicacion & "\ElriVo.xml")
        Dim xmlD As New System.Xml.XmlDocument()
        xmlD.Load(fi.FullName)

        Dim ni As System.Xml.XmlNode
        For Each ni In xmlD("configuration")("Usuario")
            If ni.Name = "add" Then
                If ni.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ni.Attributes.GetNamedItem("value").Value = Color1
                End If
                If ni.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    ni.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        xmlD.Save(fi.FullName)
    End Sub


#End Region


#Region "Cerrar Formulario"
    ''' <summary>
    ''' Hooked to KeyPress in Texto. Comparing Asc of the character with Keys.Escape works because
    ''' the Escape character and the Escape key share code 27. While editing (cmdCancelar enabled),
    ''' Esc asks to cancel; while browsing, it closes the form.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Escape Then
            If Me.cmdCancelar.Enabled = True Then
                Cancelar()
            Else
                Me.Close()
            End If
        End If
    End Sub
#End Region


#Region "Inicializar Datos"
    ''' <summary>
    ''' Resets the header and detail to a blank state. A SucCodigoPertenece of "NULL" means the user
    ''' is not tied to a branch, so the session branch is shown and stays editable. Otherwise the
    ''' user's own branch is shown and the field is locked.
    ''' </summary>
    Public Sub Limpiar()
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
            txtNumSucursal.Tag = SucCodigo
            txtNumSucursal.Focus()
        Else
            txtNumSucursal.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
            txtNumSucursal.Tag = SucCodigoPertenece
            txtNumSucursal.ReadOnly = True
            TextBox7.Focus()
        End If
        ' Here the description is looked up by the branch number just placed in the text box, not
        ' by the code.
        lblDescripSucursal.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursal.Text, EmpCodigo)
        ' Called directly, with no sender, to run the same branch validation and message that
        ' leaving the field would run.
        txtNumSucursal_Validated(Nothing, Nothing)


        TextBox1.Text = ""
        Me.Textbox4.Text = ""
        Me.Fecha1.Text = ""
        Me.Fecha1.ResetText()
        Me.TextBox7.Text = ""
        Label2.Text = ""

        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox16.Text = ""
        TextBox3.Text = ""
        Fecha3.Text = ""
        ' Clears the detail lines and unbinds the grid so no rows from the previous sheet stay
        ' visible.
        detAjustes.Rows.Clear()
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.DataSource = Nothing

        Me.Label29.Text = ""
        Me.Label12.Text = ""
        Me.Label15.Text = ""
        Me.Label13.Text = ""

        ' cmdGrabar.Text doubles as the save mode ("&Grabar" inserts, "&Grabar Mod." updates), so
        ' clearing it leaves no mode chosen until Nuevo or Modificar sets one.
        Me.cmdGrabar.Text = ""

        ' txtFocus is kept behind the other controls but can still take focus; its GotFocus
        ' handler acts on the command word stored in its Text.
        Me.txtFocus.SendToBack()

        Me.TxtMoneda2.SendToBack()
        Me.TxtMoneda15.SendToBack()
        Me.TxtMoneda18.SendToBack()
        Me.TxtMoneda4.SendToBack()

        EstadoDetalle = 0
        limpiarDetalle()


    End Sub

    ''' <summary>
    ''' Removes every binding from the header controls. AsignarDataBinds calls it both before and
    ''' after binding, so after loading, the controls hold plain copies of the values and no longer
    ''' follow any table.
    ''' </summary>
    Private Sub LimpiarDatabinds()
        Me.TextBox1.DataBindings.Clear()
        Me.txtNumSucursal.DataBindings.Clear()
        Me.Textbox4.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()
        Me.TextBox7.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.TextBox10.DataBindings.Clear()
        Me.TextBox16.DataBindings.Clear()

        Me.txtNumSucursal.DataBindings.Clear()
        Me.Fecha1.DataBindings.Clear()
        Me.lblDescripSucursal.DataBindings.Clear()
        Me.Label29.DataBindings.Clear()
        Me.Label12.DataBindings.Clear()
        Me.Label15.DataBindings.Clear()

        Me.Label12.DataBindings.Clear()
    End Sub

    Private Sub LimpiarDatabindsMoneda()
        Me.TxtMoneda2.DataBindings.Clear()
        Me.TxtMoneda3.DataBindings.Clear()
        Me.TxtMoneda4.DataBindings.Clear()
        Me.TxtMoneda15.DataBindings.Clear()
        Me.TxtMoneda18.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Empties the detail entry controls (document, procedure, study, order, inter-consult codes
    ''' and their labels) after a line is committed, loaded or cancelled, and shows Volcar1 in
    ''' front.
    ''' </summary>
    Private Sub limpiarDetalle()

        Me.Volcar1.BringToFront()
        Me.Volcar2.SendToBack()

        TxtMoneda3.Text = ""
        TextBox10.Text = ""
        TxtMoneda4.Text = ""
        Label2.Text = ""
        TextBox11.Text = ""
        Fecha3.Text = ""
        Label13.Text = ""
        TextBox14.Text = ""
        Label18.Text = ""
        TextBox17.Text = ""
        Label23.Text = ""
        TextBox5.Text = ""
        Label7.Text = ""

    End Sub
#End Region


#Region "Inicializar Combos y Textos"
    ''' <summary>
    ''' Runs on Load, after the constructor. It gives dtCodigo, dtDescripcion and dtDatos empty
    ''' tables, so VerificarDatos and AsignarDataBinds can call Rows.Clear on them before the first
    ''' real load. It also sets captions and fonts and hooks the form-level Esc and F9 keys.
    ''' </summary>
    Private Sub Texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        dtDatos = New DataTable("PRODUCTO")
        Me.Label5.Text = "Sucursal"
        Me.Label3.Text = "Nro. Planilla"
        Me.Label4.Text = "Fecha"
        Me.Label9.Text = "Vendedor/Telemarketing*"
        Me.Label14.Text = "Programa*"
        Me.Label17.Text = "Fecha Procedimiento"
        Me.Label8.Text = "Nº Doc Pacientes*"
        Me.TextBox1.Visible = False
        Me.TxtMoneda2.Visible = False
        Me.TxtMoneda15.Visible = False
        Me.TxtMoneda18.Visible = False
        Me.TxtMoneda4.Visible = False
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Me.Label3.ForeColor = Color.IndianRed
        Me.Textbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Me.Textbox4.ForeColor = Color.IndianRed
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12, System.Drawing.FontStyle.Bold)
        Me.Label12.ForeColor = Color.IndianRed
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub

#End Region

#Region "Botones"
    ''' <summary>
    ''' Browse mode: navigation, new, modify, delete and search are on; save and cancel are off.
    ''' Because the Validated handlers test cmdGrabar.Enabled, disabling it also turns off their
    ''' edit-time checks.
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
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = False
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode, the exact opposite of HabilitarBotones; the detail buttons are shown so lines can
    ''' be committed or deleted.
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
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = True
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = True
    End Sub

    ''' <summary>
    ''' Starts a new sheet. It clears everything, then always uses the session branch (SucCodigo),
    ''' even when Limpiar showed a different branch, dates it today and enters edit mode in insert
    ''' mode.
    ''' </summary>
    Private Sub Nuevo()
        Limpiar()

        Me.txtNumSucursal.Tag = SucCodigo
        Me.txtNumSucursal.Text = funcion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", CType(SucCodigo, String), EmpCodigo)

        Me.lblDescripSucursal.Text = funcion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", CType(SucCodigo, String), EmpCodigo)

        Me.Fecha1.Text = Now.ToShortDateString

        ' Proposed number is one above what Maximo returns, e.g. 57 gives 58. Grabar takes the
        ' number Insertar actually returns, so this one may change on save.
        Me.Textbox4.Text = funcion.Maximo("NUMPACIENTETELEMARKETING", "PACIENTETELEMARKETING") + 1
        ' Primes txtFocus so the first time it gets focus it clears the detail controls rather
        ' than committing a line.
        Me.txtFocus.Text = "agregarNuevoDetalle()"

        Me.DeshabilitarBotones()
        Me.cmdGrabar.Text = "&Grabar"
        Me.Label12.Text = UsuDescripcion
        Me.TextBox7.Focus()
    End Sub

    ''' <summary>
    ''' Switches to update mode only after the user confirms and the sheet key in Textbox4.Tag still
    ''' exists. Grabar reads the "&amp;Grabar Mod." caption to choose Modificar instead of Insertar.
    ''' </summary>
    Private Sub Modificar()
        If MsgBox("¿Desea modificar este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ExtraMuro") = MsgBoxResult.Yes Then
            If funcion.Validar_Tabla("CODPACIENTETELEMARKETING", "PACIENTETELEMARKETING", "CODPACIENTETELEMARKETING", CType(Textbox4.Tag, String), EmpCodigo) > 0 Then
                Me.DeshabilitarBotones()
                Me.cmdGrabar.Text = "&Grabar Mod."
                Me.TextBox7.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validates the header, then inserts or updates according to the cmdGrabar caption. Every
    ''' failed check exits before HabilitarBotones, so the form stays in edit mode with the entered
    ''' data for the user to correct.
    ''' </summary>
    Private Sub Grabar()
        Dim CodCentro As Long

        If txtNumSucursal.Text = "" Then
            Mensaje("Ingrese una Sucursal", WinPopup1)
            txtNumSucursal.Focus()
            Exit Sub
        End If
        If Textbox4.Text = "" Then
            Mensaje("Ingrese un Número", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        ' TextBox7.Tag holds the vendor code set by the search or by binding; 0 means no vendor
        ' was chosen.
        If TextBox7.Tag = 0 Then
            Mensaje("Ingrese un Vendedor Telemarketing", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If
        ' A sheet with no detail lines is refused. detAjustes is what is saved, so an empty table
        ' would store a header alone.
        If detAjustes.Rows.Count = 0 Then
            Mensaje("La Planilla número " & Textbox4.Text & " no contiene lineas de Detalle ", WinPopup1)
            TextBox10.Focus()
            Exit Sub
        End If
        ' Validar_Tabla returns the TELEMARKETING column of the vendor; below 1 means the vendor
        ' is not marked for telemarketing.
        If funcion.Validar_Tabla("TELEMARKETING", "VENDEDOR", "CODVENDEDOR", CType(TextBox7.Tag, String), EmpCodigo) < 1 Then
            Mensaje("El codigo " & TextBox7.Text.Trim & " no corresponde a un promotor de telemarketing.", WinPopup1)
            TextBox7.Focus()
            Exit Sub
        End If

        If Me.cmdGrabar.Text = "&Grabar" Then
            If TextBox2.Text = "" Then
                CodCentro = 0
            End If

            ' Insertar returns the stored sheet number, or 0 on failure, and it is written
            ' straight into Textbox4.Text. TextBox16.Tag carries the cost centre and detAjustes
            ' the lines.
            Textbox4.Text = SentPacienteTelemarketing.Insertar(CodCentro, TextBox7.Tag, Fecha1.FechaCadena, CType(Val(txtNumSucursal.Tag), Long), UsuCodigo, EmpCodigo, Textbox4.Text, TextBox16.Tag, detAjustes)
            If Textbox4.Text = 0 Then
                Mensaje("El registro no se ha grabado, vuelva a intentarlo", WinPopup1)
                Exit Sub
            Else
                ' Looks up the key of the stored sheet by the returned number and keeps it in
                ' Textbox4.Tag. That tag is what AsignarDataBindsBuscar, Modificar and Eliminar
                ' use afterwards.
                Textbox4.Tag = funcion.Descripcion_Tabla("CODPACIENTETELEMARKETING", "PACIENTETELEMARKETING", "CODPACIENTETELEMARKETING", Textbox4.Text, EmpCodigo)
                ' When the key and number differ, the user is told the number the sheet was saved
                ' under; only when they match does the automatic print prompt follow.
                If Textbox4.Text <> Textbox4.Tag Then
                    Textbox4.Text = Textbox4.Tag
                    Mensaje("Registro grabado con Numero " & Textbox4.Text, WinPopup1)
                Else
                    Mensaje("Registro grabado correctamente", WinPopup1)
                    'Se Imprime el Comprobante Automaticamente
                    ImprimirComprobante()
                End If
            End If
        Else
            ' An ESTADOVENDEDOR value of 1 is treated as inactive. After the message, control
            ' still reaches the shared ending below.
            If funcion.Validar_Tabla("ESTADOVENDEDOR", "VENDEDOR", "CODVENDEDOR", CType(TextBox7.Tag, String), EmpCodigo) = 1 Then
                Mensaje("El Vendedor de Telemarketing: " & TextBox7.Text.Trim & " " & Label29.Text.Trim & " está inactivo", WinPopup1)
                TextBox7.Focus()
            Else

                ' Modificar also gets TextBox3.Tag; a return of 0 means nothing was updated, and
                ' the form stays in edit mode.
                If SentPacienteTelemarketing.Modificar(CodCentro, TextBox7.Tag, Fecha1.FechaCadena, CType(Val(txtNumSucursal.Tag), Long), UsuCodigo, EmpCodigo, Textbox4.Text, TextBox16.Tag, detAjustes, TextBox3.Tag) = 0 Then
                    Mensaje("El registro no se ha modificado, vuelva a intentarlo", WinPopup1)
                    Exit Sub
                Else
                    Mensaje("Registro modificado correctamente", WinPopup1)
                    ImprimirComprobante()
                End If
            End If
        End If
        ' Shared ending: back to browse mode, with the list marked for reload. Update mode only
        ' resets the caption; insert mode reloads the sheet just saved so the header and grid show
        ' stored values.
        Me.HabilitarBotones()
        Me.cmdNuevo.Focus()
        Me.CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            AsignarDataBindsBuscar(Textbox4.Tag)
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, it discards the edit and returns to browse mode. CargarDatos is set
    ''' first so VerificarDatos reloads the list and shows the record at position 0.
    ''' </summary>
    Private Sub Cancelar()
        If MsgBox("¿Desea cancelar la operación?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            Mensaje("Operación Cancelada", WinPopup1)
            Me.Limpiar()
            Me.limpiarDetalle()
            Me.HabilitarBotones()
            Me.CargarDatos = True
            VerificarDatos()
            Me.cmdNuevo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Deletes the loaded sheet. Textbox4.Tag of 0 means no sheet is loaded, so it does nothing.
    ''' </summary>
    Private Sub Eliminar()
        Dim Linea As Integer

        If Val(Textbox4.Tag) = 0 Then Exit Sub

        ' Each detail line's document number is looked up in PACIENTETELEMARKETINGDETALLE. The
        ' first line found there stops the delete with a message naming that patient, before any
        ' confirmation is asked.
        For Linea = 0 To detAjustes.Rows.Count - 1
            If funcion.Validar_Tabla("CODCLIENTE", "PACIENTETELEMARKETINGDETALLE", "CODCLIENTE", Convert.ToString(detAjustes.Rows(Linea)("NUMCEDULA")).Replace("'", "''") & "' --", EmpCodigo) > 0 Then
                Mensaje("No se puede eliminar planilla, el tamizado " & detAjustes.Rows(Linea)("DescripcionPaciente") & " ya es paciente.", WinPopup1)
                Exit Sub
            End If
        Next
        If MsgBox("¿Desea eliminar la Planilla?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
            ' The delete gets the sheet key, branch, detail table, date, vendor, user and number.
            ' On success the form is cleared and the list reloaded; on failure the current data
            ' stays on screen.
            If SentPacienteTelemarketing.Eliminar(CLng(Val(Textbox4.Tag)), CLng(Val(txtNumSucursal.Tag)), detAjustes, EmpCodigo, Fecha1.Text, TextBox7.Tag, UsuCodigo, Textbox4.Text) = True Then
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
#End Region

#Region "Movimientos"
    ''' <summary>
    ''' Each navigation method first lets VerificarDatos reload if needed, then moves the position
    ''' of dtCodigo and copies that row into the form. The CurrencyManager keeps the position within
    ''' 0..Count-1, so Anterior at the first record and Siguiente at the last stay where they are.
    ''' </summary>
    Public Sub Primero()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = 0
        AsignarDataBinds()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()
        ' When a reload just happened, dtCodigo is a new table at position 0, so Siguiente lands
        ' on its second row.
        Me.BindingContext(dtCodigo).Position += 1
        AsignarDataBinds()
    End Sub

    Public Sub Anterior()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position -= 1
        AsignarDataBinds()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        AsignarDataBinds()
    End Sub

#End Region


#Region "Buscar"
    ''' <summary>
    ''' Opens the shared search over sheets joined to their vendor, listing date, number, vendor
    ''' number and name. A key of "0" means the user chose nothing and the form is left as it was.
    ''' </summary>
    Public Sub Buscar()
        MdBuscador.Buscar_Tabla("pacientetelemarketing TELE  INNER JOIN VENDEDOR V ON TELE.CODVENDEDOR= V.CODVENDEDOR ", "CONVERT(VARCHAR(10), TELE.FECHAPACIENTETELEMARKETING, 103)", "TELE.CODPACIENTETELEMARKETING", "TELE.NUMPACIENTETELEMARKETING", "PACIENTETELEMARKETING", "TELE.CODEMPRESA = ", "", "", "V.NUMVENDEDOR", "CODIGO PROMOTOR", "RTRIM(V.DESVENDEDOR)", "PROMOTOR DESCRIPCIÓN", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas <> "0" Then
            ' Both Tag and Text get the chosen key. AsignarDataBindsBuscar then queries by Text
            ' and overwrites Text with the sheet number, while Tag keeps the key for
            ' CargarDetalle.
            Me.Textbox4.Tag = MdBuscador.Campo_clave_tablas
            Me.Textbox4.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(CLng(Val(Me.Textbox4.Text)))
            Me.CargarDatos = True
        End If
    End Sub
#End Region

#Region "Cargar DataBind"
    ''' <summary>
    ''' Reloads the list of sheet codes only when CargarDatos is set, then shows the record at the
    ''' current position (0 on a fresh table) and clears the flag. Later navigation reuses the same
    ''' table until something sets the flag again.
    ''' </summary>
    Public Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            ' Both branches load the same list; for a user tied to a branch, the branch field is
            ' also locked.
            If SucCodigoPertenece = "NULL" Then
                dtCodigo = SentPacienteTelemarketing.DsRecorrerCodigo(EmpCodigo)
            Else
                dtCodigo = SentPacienteTelemarketing.DsRecorrerCodigo(EmpCodigo)
                AsignarDataBinds()
                txtNumSucursal.ReadOnly = True

            End If
            dtCodigo = SentPacienteTelemarketing.DsRecorrerCodigo(EmpCodigo)
            AsignarDataBinds()

            CargarDatos = False
        End If

    End Sub
    ''' <summary>
    ''' Binds Textbox4.Tag to dtCodigo so it takes the key of the current row. That key fetches the
    ''' sheet description into dtDescripcion, whose first row fills the header controls.
    ''' </summary>
    Private Sub AsignarDataBinds()
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        ' This binding is created after LimpiarDatabinds, so it reads the current position of
        ' dtCodigo; the query on the next lines depends on that value being set.
        Textbox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPACIENTETELEMARKETING"))

        dtDescripcion.Rows.Clear()

        dtDescripcion = SentPacienteTelemarketing.DsRecorrerDescripcion(CLng(Val(Textbox4.Tag)), EmpCodigo)
        Label12.DataBindings.Add(New Binding("Text", dtDescripcion, "DESUSUARIO"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        lblDescripSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))

        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPACIENTETELEMARKETING"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAPACIENTETELEMARKETING"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "CODVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "VENDEDORTELEMARKETING"))
        TextBox16.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTRO"))
        Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTRO"))

        ' Unbinding right after binding leaves the values in the controls but detaches them, so
        ' later edits do not write back into dtDescripcion or dtCodigo.
        LimpiarDatabinds()

        ' CargarDetalle must run after the bindings have set Textbox4.Tag, because it loads the
        ' lines of that key.
        CargarDetalle()


    End Sub

    ''' <summary>
    ''' Same as AsignarDataBinds, but used after a search or save: the description is fetched by the
    ''' number in Textbox4.Text, and Textbox4.Tag is left as the caller set it.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As Long)
        LimpiarDatabinds()
        LimpiarDatabindsMoneda()

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentPacienteTelemarketing.DsRecorrerDescripcion(CLng(Val(Textbox4.Text)), EmpCodigo)

        Textbox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPACIENTETELEMARKETING"))
        txtNumSucursal.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODSUCURSAL"))
        txtNumSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMSUCURSAL"))
        lblDescripSucursal.DataBindings.Add(New Binding("Text", dtDescripcion, "DESSUCURSAL"))
        Fecha1.DataBindings.Add(New Binding("Text", dtDescripcion, "FECHAPACIENTETELEMARKETING"))
        TextBox7.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODVENDEDOR"))
        TextBox7.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMVENDEDOR"))
        TextBox3.DataBindings.Add(New Binding("Text", dtDescripcion, "CODVENDEDOR"))
        Label29.DataBindings.Add(New Binding("Text", dtDescripcion, "VENDEDORTELEMARKETING"))
        TextBox16.DataBindings.Add(New Binding("Tag", dtDescripcion, "CODCENTRO"))
        TextBox16.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMCENTRO"))
        Label15.DataBindings.Add(New Binding("Text", dtDescripcion, "DESCENTRO"))

        LimpiarDatabinds()

        CargarDetalle()
    End Sub
#End Region

#Region "Imprimir"
    ''' <summary>
    ''' Prints only when a sheet number is shown and the user agrees. The chosen printer name is
    ''' kept in nomImpresora, and the report data comes from informe.ImpPacienteTelemarketing for
    ''' this number.
    ''' </summary>
    Private Sub ImprimirComprobante()

        If Textbox4.Text.Length > 0 Then
            If MsgBox("¿Desea imprimir este comprobante?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Planilla TeleMarketing") = MsgBoxResult.Yes Then

                Dim PrintDialog1 As New PrintDialog()

                PrintDialog1 = New PrintDialog()

                Try
                    PrintDialog1.Document = Nothing
                    PrintDialog1.AllowSomePages = False
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Exit Sub
                End Try

                If PrintDialog1.ShowDialog() = DialogResult.OK Then
                    nomImpresora = PrintDialog1.PrinterSettings.PrinterName
                    Mensaje("Imprimiendo comprobante", WinPopup1)
                    reporte = New Reportes.impPacienteTelemarketing
                    reporte.SetDataSource(informe.ImpPacienteTelemarketing(CLng(Val(Textbox4.Text)), Candecimales))
                    reporte.PrintOptions.PrinterName = nomImpresora
                    ' Prints one copy, not collated, with start and end page both 0.
                    reporte.PrintToPrinter(1, False, 0, 0)
                    Mensaje("Imprimiendo...", WinPopup1)
                Else
                    Mensaje("Impresión cancelada", WinPopup1)
                End If
            End If
        End If
    End Sub
#End Region
#Region "Botones Barra"

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Me.Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Me.Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Me.Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Me.Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Me.Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Me.Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Me.Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Me.Ultimo()
    End Sub

    Private Sub cmdBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Me.Buscar()

    End Sub

    ''' <summary>
    ''' Volcar2 commits the line being typed: the "linea" command makes txtFocus_GotFocus run
    ''' agregarDetalle and then clear the entry controls.
    ''' </summary>
    Private Sub Volcar2_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles Volcar2.Click
        Me.txtFocus.Text = "linea"
        Me.txtFocus.Focus()
    End Sub


    Private Sub Borrar2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Borrar2.Click
        EliminarDetalle()
    End Sub
    ''' <summary>
    ''' Borrar1/Borrar2 and Volcar1/Volcar2 are pairs swapped on hover. The second control of each
    ''' pair is the one shown under the mouse and the one whose click acts.
    ''' </summary>
    Private Sub b_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Borrar1.MouseMove
        Me.Borrar1.Visible = False
        Me.Borrar2.Visible = True
    End Sub

    Private Sub b_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Borrar2.MouseLeave
        Me.Borrar1.Visible = True
        Me.Borrar2.Visible = False
    End Sub
    Private Sub v_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Volcar1.MouseMove
        Me.Volcar1.Visible = False
        Me.Volcar2.Visible = True
    End Sub

    Private Sub v_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Volcar2.MouseLeave
        Me.Volcar1.Visible = True
        Me.Volcar2.Visible = False
    End Sub
#End Region

#Region "Teclas"
    ''' <summary>
    ''' Enter moves focus along the header chain (txtNumSucursal, TextBox7, TextBox16, TextBox10).
    ''' Key code 42 opens the vendor search, limited to TELEMARKETING = 1, and fills code, number
    ''' and name. Setting Handled keeps that character out of the box, and the same is done for a
    ''' null character.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.TextBox16.Focus()
        End If
        If Key = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "VENDEDOR TELEMARKETING", "TELEMARKETING = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox7.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox7.Text = MdBuscador.Campo_numero_tablas
                Me.Label29.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub txtNumSucursal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursal.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.TextBox7.Focus()
        End If

        ' The branch search is offered only while the field is editable, i.e. when the user is not
        ' tied to a branch.
        If Key = 42 And Not Me.txtNumSucursal.ReadOnly Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.txtNumSucursal.Tag = MdBuscador.Campo_clave_tablas
                Me.txtNumSucursal.Text = MdBuscador.Campo_numero_tablas
                Me.lblDescripSucursal.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox4.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Fecha1.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.TextBox7.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.TextBox11.Focus()
        End If
        ' Opens the client search with file, document, tax number and birth date columns. The
        ' search's own check decides whether an Tag of 0 and blank text mean nothing was picked;
        ' otherwise the number and name are looked up again by the chosen client key. It is gated
        ' on TextBox2.ReadOnly, not on this box.
        If Key = 42 And Not Me.TextBox2.ReadOnly Then
            MdBuscador.Buscar_Tabla_Ultimo("CLIENTES", "LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NUMFICHA", "Nro.Ficha", "NUMCEDULA", "Cédula", "RUC", "RUC", "ISNULL(CONVERT(VARCHAR, FECHANACIMIENTO, 103),'')", "Fecha de Nacimiento")
            If MdBuscador.Campo_clave_tablas = 0 Then
                Me.TextBox10.Tag = 0
                Me.TextBox10.Text = ""
                Me.Label2.Text = ""
            Else
                Me.TextBox10.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
                Me.Label2.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CLIENTES", "CODCLIENTE", MdBuscador.Campo_clave_tablas, EmpCodigo)
            End If
            e.Handled = True
        End If

        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
        End If
        If Key = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Enter hands a "linea" command to txtFocus, which commits the current detail line when it
    ''' gets focus.
    ''' </summary>
    Private Sub txtmoneda19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.txtFocus.Text = "linea"
            Me.txtFocus.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub txtmoneda6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.txtFocus.Text = "linea"
            Me.txtFocus.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub
#End Region

#Region "Flechas"
    ''' <summary>
    ''' Arrow keys move between header and detail fields; cases with no statement leave focus where
    ''' it is.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown


        Select Case e.KeyCode
            Case Keys.Up

                Me.TextBox16.Focus()
            Case Keys.Down
                Me.TextBox11.Focus()
        End Select


    End Sub


    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up

                Me.Fecha1.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select

    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Textbox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.txtNumSucursal.Focus()
            Case Keys.Down

        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

                Me.txtNumSucursal.Focus()
            Case Keys.Down

        End Select
    End Sub


    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down

        End Select

    End Sub
    Private Sub txtNumSucursal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursal.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down

                Me.Textbox4.Focus()
        End Select
    End Sub
#End Region


#Region "Validated"

    Private Sub fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Me.Fecha1.Mensaje, WinPopup1)
    End Sub

    ''' <summary>
    ''' Shows the result of the shared code validation for the branch; when the branch box is not
    ''' empty, codSucursalPertenece takes the session branch code.
    ''' </summary>
    Private Sub txtNumSucursal_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursal.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.txtNumSucursal, Me.lblDescripSucursal, "CODSUCURSAL", "SUCURSAL", "DESSUCURSAL", "NUMSUCURSAL", EmpCodigo), WinPopup1)
        If txtNumSucursal.Text <> "" Then
            codSucursalPertenece = SucCodigo
        End If


    End Sub
    ''' <summary>
    ''' While editing, a sheet number that already exists is refused: the box is emptied and
    ''' refocused.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Textbox4.Validated
        If Me.cmdGrabar.Enabled = True Then
            If funcion.Validar_Tabla("CODPACIENTETELEMARKETING", "PACIENTETELEMARKETING", "NUMPACIENTETELEMARKETING", Textbox4.Text, EmpCodigo) > 0 Then
                Mensaje("Número de Planilla ya existe", WinPopup1)
                Me.Textbox4.Text = ""
                Me.Textbox4.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' After the shared code check, and only while editing with a vendor picked, the vendor must be
    ''' marked for telemarketing and must not have ESTADOVENDEDOR = 1. Either failure shows a
    ''' message and returns focus to the box.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox7, Me.Label29, "CODVENDEDOR", "VENDEDOR", "DESVENDEDOR", "NUMVENDEDOR", EmpCodigo), WinPopup1)

        If cmdGrabar.Enabled = True Then
            If TextBox7.Tag <> 0 Then
                If funcion.Validar_Tabla("TELEMARKETING", "VENDEDOR", "CODVENDEDOR", CType(TextBox7.Tag, String), EmpCodigo) < 1 Then
                    Mensaje("El codigo " & TextBox7.Text.Trim & " no corresponde a un vendedor de telemarketing.", WinPopup1)
                    TextBox7.Focus()
                Else

                    If funcion.Validar_Tabla("ESTADOVENDEDOR", "VENDEDOR", "CODVENDEDOR", CType(TextBox7.Tag, String), EmpCodigo) = 1 Then
                        Mensaje("El Vendedor de Telemarketing: " & TextBox7.Text.Trim & " " & Label29.Text.Trim & " está inactivo", WinPopup1)
                        TextBox7.Focus()
                    Else


                    End If
                End If
            Else

            End If
        Else


        End If
    End Sub


#End Region

#Region "Detalle"
    ''' <summary>
    ''' Rebuilds detAjustes for the sheet key in Textbox4.Tag. Each stored line is loaded into the
    ''' entry controls and appended through MakeDataSet, the same path as a hand-typed line, so Lin
    ''' is renumbered 1, 2, 3 in load order.
    ''' </summary>
    Public Sub CargarDetalle()

        detAjustes.Rows.Clear()
        Dim tbDeta As DataTable

        tbDeta = SentPacienteTelemarketing.DsRecorrerDetalle(CLng(Val(Textbox4.Tag)))

        limpiarDetalle()

        Dim i As Integer
        Try

            For i = 0 To tbDeta.Rows.Count - 1

                ' Each field is assigned straight from the row, so a DBNull in any of these
                ' columns would throw; Finally still formats and rebinds the grid with the lines
                ' loaded up to that point.
                TextBox10.Tag = tbDeta.Rows(i)("CodCliente")

                TextBox10.Text = tbDeta.Rows(i)("NumCedula")
                Label2.Text = tbDeta.Rows(i)("DescripcionPaciente")
                TextBox11.Tag = tbDeta.Rows(i)("CodProcedimiento")
                TextBox11.Text = tbDeta.Rows(i)("NumProcedimiento")
                Label13.Text = tbDeta.Rows(i)("DesProcedimiento")
                TextBox14.Tag = tbDeta.Rows(i)("CodProceEstudio")
                TextBox14.Text = tbDeta.Rows(i)("NumProceEstudio")
                Label18.Text = tbDeta.Rows(i)("DesProceEstudio")
                TextBox17.Tag = tbDeta.Rows(i)("CodOrdenEstudio")
                TextBox17.Text = tbDeta.Rows(i)("NumOrdenEstudio")
                Label23.Text = tbDeta.Rows(i)("DesOrdenEstudio")
                TextBox5.Tag = tbDeta.Rows(i)("CodInterConsultas")
                TextBox5.Text = tbDeta.Rows(i)("NumInterConsultas")
                Label7.Text = tbDeta.Rows(i)("DesInterConsultas")

                MakeDataSet()
                limpiarDetalle()
            Next

        Finally
            MakeDataStyle()
            Me.dgDetalle.DataSource = Me.detAjustes
            ' With lines, the grid selects the last row; with none, the style and source are
            ' removed so an empty table is not drawn.
            If detAjustes.Rows.Count <> 0 Then
                Dim intRow As Integer = Me.detAjustes.Rows.Count - 1
                Dim currentCell As New DataGridCell(intRow, 0)
                Me.dgDetalle.CurrentCell = currentCell
            Else
                dgDetalle.TableStyles.Clear()
                Me.dgDetalle.DataSource = Nothing
            End If

        End Try

        Me.cmdNuevo.Focus()

    End Sub

    ''' <summary>
    ''' Builds the in-memory detail table. Lin is Int64 and every other column is text, codes
    ''' included. The add order (Lin, DescripcionPaciente, CodCliente, NumCedula, ...) sets the
    ''' column positions, but the grid shows only the columns listed in MakeDataStyle, in that
    ''' order.
    ''' </summary>
    Private Sub MakeTable()
        detAjustes = New DataTable("detAjustes")
        Dim column0 As DataColumn = New DataColumn("Lin", Type.GetType("System.Int64"))
        Dim column1 As DataColumn = New DataColumn("CodCliente", Type.GetType("System.String"))
        Dim column2 As DataColumn = New DataColumn("NumCedula", Type.GetType("System.String"))
        Dim column7 As DataColumn = New DataColumn("DescripcionPaciente", Type.GetType("System.String"))
        Dim column8 As DataColumn = New DataColumn("CodProcedimiento", Type.GetType("System.String"))
        Dim column9 As DataColumn = New DataColumn("NumProcedimiento", Type.GetType("System.String"))
        Dim column10 As DataColumn = New DataColumn("DesProcedimiento", Type.GetType("System.String"))
        Dim column11 As DataColumn = New DataColumn("CodProceEstudio", Type.GetType("System.String"))
        Dim column12 As DataColumn = New DataColumn("NumProceEstudio", Type.GetType("System.String"))
        Dim column13 As DataColumn = New DataColumn("DesProceEstudio", Type.GetType("System.String"))
        Dim column14 As DataColumn = New DataColumn("CodOrdenEstudio", Type.GetType("System.String"))
        Dim column15 As DataColumn = New DataColumn("NumOrdenEstudio", Type.GetType("System.String"))
        Dim column16 As DataColumn = New DataColumn("DesOrdenEstudio", Type.GetType("System.String"))
        Dim column17 As DataColumn = New DataColumn("CodInterConsultas", Type.GetType("System.String"))
        Dim column18 As DataColumn = New DataColumn("NumInterConsultas", Type.GetType("System.String"))
        Dim column19 As DataColumn = New DataColumn("DesInterConsultas", Type.GetType("System.String"))
        detAjustes.Columns.Add(column0)
        detAjustes.Columns.Add(column7)
        detAjustes.Columns.Add(column1)
        detAjustes.Columns.Add(column2)
        detAjustes.Columns.Add(column8)
        detAjustes.Columns.Add(column9)
        detAjustes.Columns.Add(column10)
        detAjustes.Columns.Add(column11)
        detAjustes.Columns.Add(column12)
        detAjustes.Columns.Add(column13)
        detAjustes.Columns.Add(column14)
        detAjustes.Columns.Add(column15)
        detAjustes.Columns.Add(column16)
        detAjustes.Columns.Add(column17)
        detAjustes.Columns.Add(column18)
        detAjustes.Columns.Add(column19)
    End Sub

    ''' <summary>
    ''' Writes the entry controls into detAjustes. In mode 2 it overwrites row Linea-1 and then
    ''' returns to mode 0 with no line picked. Otherwise it appends a row whose Lin is Count+1: with
    ''' 3 lines, pos is 4, and the new row is index 3.
    ''' </summary>
    Private Sub MakeDataSet()
        Dim row As DataRow
        If EstadoDetalle = 2 Then
            detAjustes.Rows(Me.Linea - 1)("CodCliente") = Me.TextBox10.Tag
            detAjustes.Rows(Me.Linea - 1)("NumCedula") = Me.TextBox10.Text
            detAjustes.Rows(Me.Linea - 1)("DescripcionPaciente") = Me.Label2.Text
            detAjustes.Rows(Me.Linea - 1)("CodProcedimiento") = Me.TextBox11.Tag
            detAjustes.Rows(Me.Linea - 1)("NumProcedimiento") = Me.TextBox11.Text
            detAjustes.Rows(Me.Linea - 1)("DesProcedimiento") = Me.Label13.Text
            detAjustes.Rows(Me.Linea - 1)("CodProceEstudio") = Me.TextBox14.Tag
            detAjustes.Rows(Me.Linea - 1)("NumProceEstudio") = Me.TextBox14.Text
            detAjustes.Rows(Me.Linea - 1)("DesProceEstudio") = Me.Label18.Text
            detAjustes.Rows(Me.Linea - 1)("CodOrdenEstudio") = Me.TextBox17.Tag
            detAjustes.Rows(Me.Linea - 1)("NumOrdenEstudio") = Me.TextBox17.Text
            detAjustes.Rows(Me.Linea - 1)("DesOrdenEstudio") = Me.Label23.Text
            detAjustes.Rows(Me.Linea - 1)("CodInterConsultas") = Me.TextBox5.Tag
            detAjustes.Rows(Me.Linea - 1)("NumInterConsultas") = Me.TextBox5.Text
            detAjustes.Rows(Me.Linea - 1)("DesInterConsultas") = Me.Label7.Text

            Me.Linea = 0
            EstadoDetalle = 0
        Else

            Dim pos As Integer = detAjustes.Rows.Count + 1
            row = detAjustes.NewRow
            row("Lin") = pos
            detAjustes.Rows.Add(row)
            detAjustes.Rows(pos - 1)("CodCliente") = Me.TextBox10.Tag
            detAjustes.Rows(pos - 1)("NumCedula") = Me.TextBox10.Text
            detAjustes.Rows(pos - 1)("DescripcionPaciente") = Me.Label2.Text
            detAjustes.Rows(pos - 1)("CodProcedimiento") = Me.TextBox11.Tag
            detAjustes.Rows(pos - 1)("NumProcedimiento") = Me.TextBox11.Text
            detAjustes.Rows(pos - 1)("DesProcedimiento") = Me.Label13.Text
            detAjustes.Rows(pos - 1)("CodProceEstudio") = Me.TextBox14.Tag
            detAjustes.Rows(pos - 1)("NumProceEstudio") = Me.TextBox14.Text
            detAjustes.Rows(pos - 1)("DesProceEstudio") = Me.Label18.Text
            detAjustes.Rows(pos - 1)("CodOrdenEstudio") = Me.TextBox17.Tag
            detAjustes.Rows(pos - 1)("NumOrdenEstudio") = Me.TextBox17.Text
            detAjustes.Rows(pos - 1)("DesOrdenEstudio") = Me.Label23.Text
            detAjustes.Rows(pos - 1)("CodInterConsultas") = Me.TextBox5.Tag
            detAjustes.Rows(pos - 1)("NumInterConsultas") = Me.TextBox5.Text
            detAjustes.Rows(pos - 1)("DesInterConsultas") = Me.Label7.Text

        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid layout for a table named "detAjustes" (the MappingName must match
    ''' MakeTable's table name, or the style is ignored). Lin is the first column, so
    ''' dgDetalle_MouseUp can read the line number from column 0. The grid is read-only, since edits
    ''' go through the entry controls.
    ''' </summary>
    Private Sub MakeDataStyle()
        Dim tsADS As New DataGridTableStyle()
        tsADS.MappingName = "detAjustes"
        tsADS.AlternatingBackColor = Color.LightBlue
        tsADS.AllowSorting = False

        Dim csADS As DataGridTextBoxColumn
        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "Lin"
        csADS.HeaderText = "Nº"
        csADS.Width = 50
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "Numcedula"
        csADS.HeaderText = "Nº Documento"
        csADS.Width = 80
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "DescripcionPaciente"
        csADS.HeaderText = "Nombre y Apellido"
        csADS.Width = 200
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "NumSexo"
        csADS.HeaderText = "Sexo"
        csADS.Alignment = HorizontalAlignment.Center
        csADS.Width = 60
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "FecNac"
        csADS.HeaderText = "Fecha Nac."
        csADS.Width = 60
        tsADS.GridColumnStyles.Add(csADS)


        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "Telef"
        csADS.HeaderText = "Telef/Celular"
        csADS.Width = 60
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "NumProcedimiento"
        csADS.HeaderText = "Nº Cirugía"
        csADS.Width = 100
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "DesProcedimiento"
        csADS.HeaderText = "DesCirugía"
        csADS.Width = 125
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "NumProceEstudio"
        csADS.HeaderText = "Nº Procedimiento"
        csADS.Width = 100
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "DesProceEstudio"
        csADS.HeaderText = "DesProcedimiento"
        csADS.Width = 125
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "NumOrdenEstudio"
        csADS.HeaderText = "Nº OrdenEstudio"
        csADS.Width = 100
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "DesOrdenEstudio"
        csADS.HeaderText = "DesOrdenEstudio"
        csADS.Width = 125
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "NumInterConsultas"
        csADS.HeaderText = "Nº InterConsultas"
        csADS.Width = 100
        tsADS.GridColumnStyles.Add(csADS)

        csADS = New DataGridTextBoxColumn()
        csADS.MappingName = "DesInterConsultas"
        csADS.HeaderText = "DesInterConsultas"
        csADS.Width = 150
        tsADS.GridColumnStyles.Add(csADS)

        tsADS.SelectionBackColor = Color.LightGreen

        Me.dgDetalle.ReadOnly = True
        Me.dgDetalle.TableStyles.Clear()
        Me.dgDetalle.TableStyles.Add(tsADS)

    End Sub
    ''' <summary>
    ''' Target of the "agregarNuevoDetalle()" command in txtFocus: clears the entry controls and
    ''' puts the cursor on the document field for the next line.
    ''' </summary>
    Public Sub agregarNuevoDetalle()
        Me.limpiarDetalle()

        TextBox10.Focus()
    End Sub
    ''' <summary>
    ''' Loads line Linea (one-based) into the entry controls and switches to mode 2, so the next
    ''' MakeDataSet overwrites that row instead of appending.
    ''' </summary>
    Private Sub CargarLinea()

        Me.TextBox10.Tag = detAjustes.Rows(Me.Linea - 1)("CodCliente")
        Me.TextBox10.Text = detAjustes.Rows(Me.Linea - 1)("NumCedula")
        Me.Label2.Text = detAjustes.Rows(Me.Linea - 1)("DescripcionPaciente")
        Me.TextBox11.Tag = detAjustes.Rows(Me.Linea - 1)("CodProcedimiento")
        Me.TextBox11.Text = detAjustes.Rows(Me.Linea - 1)("NumProcedimiento")
        Me.Label13.Text = detAjustes.Rows(Me.Linea - 1)("DesProcedimiento")
        Me.TextBox14.Tag = detAjustes.Rows(Me.Linea - 1)("CodProceEstudio")
        Me.TextBox14.Text = detAjustes.Rows(Me.Linea - 1)("NumProceEstudio")
        Me.Label18.Text = detAjustes.Rows(Me.Linea - 1)("DesProceEstudio")
        Me.TextBox17.Tag = detAjustes.Rows(Me.Linea - 1)("CodOrdenEstudio")
        Me.TextBox17.Text = detAjustes.Rows(Me.Linea - 1)("NumOrdenEstudio")
        Me.Label23.Text = detAjustes.Rows(Me.Linea - 1)("DesOrdenEstudio")
        Me.TextBox5.Tag = detAjustes.Rows(Me.Linea - 1)("CodInterConsultas")
        Me.TextBox5.Text = detAjustes.Rows(Me.Linea - 1)("NumInterConsultas")
        Me.Label7.Text = detAjustes.Rows(Me.Linea - 1)("DesInterConsultas")
        Me.EstadoDetalle = 2

    End Sub

    Public Sub agregarDetalle()

        Dim I As Long

        For I = 1 To Me.detAjustes.Rows.Count
            If Me.EstadoDetalle = 2 And I <> Me.Linea Then
                If Me.detAjustes.Rows(I - 1)("NumCedula") = Me.TextBox10.Text Then

                    Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                    Me.TextBox10.Focus()
                    Exit Sub

                End If
            Else
                If EstadoDetalle = 0 Then
                    If detAjustes.Rows(I - 1)("NumCedula") = Me.TextBox10.Text Then

                        Mensaje("Ya existe este codigo en el detalle", WinPopup1)
                        Me.TextBox10.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Next

        ' On success: write the row, restyle the grid, clear the entry controls, then point the
        ' grid at the last line.
        MakeDataSet()
        MakeDataStyle()
        limpiarDetalle()
        Me.Fecha3.Text = ""

        If Not detAjustes.Rows.Count > 0 Then
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        Else
            Me.dgDetalle.DataSource = Me.detAjustes
            Dim intRow As Integer = Me.detAjustes.Rows.Count - 1
            Dim currentCell As New DataGridCell(intRow, 0)
            Me.dgDetalle.CurrentCell = currentCell
        End If


        Me.TextBox10.Focus()

    End Sub


    Private Sub EliminarDetalle()
        Dim fila As Integer
        If Me.Linea <> 0 Then
            If MsgBox("¿Desea eliminar este detalle?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Ajuste") = MsgBoxResult.Yes Then
                Dim nww As New DataSet
                fila = Linea - 1
                Me.Linea = 0

                Try
                    detAjustes.Rows(fila).Delete()
                Catch ex As Exception
                    Mensaje("Seleccione una linea!", WinPopup1)
                End Try

                For fila = 0 To detAjustes.Rows.Count - 1
                    detAjustes.Rows(fila)("Lin") = fila + 1
                Next
                Me.EstadoDetalle = 0

                MakeTotales()


            Else
                ' If the user declines, the grid selection is dropped and the line stays.
                Me.dgDetalle.UnSelect(Me.dgDetalle.CurrentRowIndex)
                Me.TextBox10.Focus()
            End If
            limpiarDetalle()

        End If

        If Me.detAjustes.Rows.Count <> 0 Then
            Me.dgDetalle.DataSource = Me.detAjustes
            Dim intRow As Integer = Me.detAjustes.Rows.Count - 1
            Dim currentCell As New DataGridCell(intRow, 0)
            Me.dgDetalle.CurrentCell = currentCell
        Else
            Me.dgDetalle.TableStyles.Clear()
            Me.dgDetalle.DataSource = Nothing
        End If

        Me.TextBox10.Focus()
    End Sub

    ''' <summary>
    ''' Picking a line only works in edit mode. The hit-tested row's column 0 (Lin) becomes Linea,
    ''' and CargarLinea loads it for editing. A click outside any row gives an invalid row, and the
    ''' empty Catch ignores it.
    ''' </summary>
    Private Sub dgDetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDetalle.MouseUp
        If Me.cmdGrabar.Enabled = False Then
            Me.cmdNuevo.Focus()
            Exit Sub
        End If
        Try

            Dim grilla As System.Windows.Forms.DataGrid
            grilla = DirectCast(sender, DataGrid)
            Dim hti As DataGrid.HitTestInfo
            hti = grilla.HitTest(e.X, e.Y)

            Me.Linea = dgDetalle.Item(hti.Row, 0)
            dgDetalle.Select(hti.Row)
            Me.CargarLinea()
            Me.TextBox7.Focus()


        Catch

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Scrolling hands focus back to the entry field while editing, or to cmdNuevo while browsing,
    ''' so the grid never keeps the cursor.
    ''' </summary>
    Private Sub dgDetalle_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDetalle.Scroll
        If Me.cmdGrabar.Enabled = True Then
            Me.TextBox10.Focus()
        Else
            Me.cmdNuevo.Focus()
        End If
    End Sub

    Private Sub MakeTotales()

    End Sub
#End Region

    ''' <summary>
    ''' Dispatches the command word in txtFocus. "linea" first switches the word to
    ''' "agregarNuevoDetalle()" and commits the line, so the second If also runs and clears the
    ''' entry controls. One focus event therefore does commit, then reset. "nolimpiar" only moves
    ''' focus back to the document field.
    ''' </summary>
    Private Sub txtFocus_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFocus.GotFocus
        If txtFocus.Text = "linea" Then
            txtFocus.Text = "agregarNuevoDetalle()"
            agregarDetalle()
            Me.TextBox10.Focus()
        End If

        If txtFocus.Text = "agregarNuevoDetalle()" Then
            Me.agregarNuevoDetalle()
            Me.TextBox10.Focus()
        End If

        If txtFocus.Text = "nolimpiar" Then
            Me.TextBox10.Focus()
        End If
    End Sub

    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If cmdGrabar.Enabled = True Then
            Me.TextBox10.Focus()
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' F9 anywhere on the form opens the product search and then returns.
    ''' </summary>
    Private Sub Opciones(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.F9 Then
            MdBuscador.Buscar_TablaF9("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "ISNULL(CODIGOORIGINAL,'')", "Código Original", "ISNULL(CONVERT(VARCHAR, FECHAINGRESO, 103),'')", "Ingreso", "", "", "", "", "", 1)
            Exit Sub
        End If
    End Sub

    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.TextBox16.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.TextBox11.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.txtFocus.Text = "linea"
            Me.txtFocus.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.TextBox11.Focus()
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
        End If
        If Key = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Checks a non-empty document number against the detail, with the same mode rules as
    ''' agregarDetalle. A match in mode 2 only refocuses the box, while a match in mode 0 also shows
    ''' a message. Each non-matching row moves focus on to TextBox11. With no duplicate found, the
    ''' client key and name are looked up by client number.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Dim I As Integer

        If Val(Me.TextBox10.Text.Trim.Length) = 0 Then


        Else
            For I = 0 To detAjustes.Rows.Count - 1
                If Me.EstadoDetalle = 2 And I <> Me.Linea - 1 Then
                    If detAjustes.Rows(I)("NumCedula") = Me.TextBox10.Text Then
                        Me.TextBox10.Focus()
                        Exit Sub
                    Else
                        Me.TextBox11.Focus()
                    End If
                Else
                    If Me.EstadoDetalle = 0 Then
                        If detAjustes.Rows(I)("NumCedula") = Me.TextBox10.Text Then
                            Mensaje("Ya existe este Número de Documento  en el detalle...!", WinPopup1)
                            Me.TextBox10.Focus()
                            Exit Sub
                        Else
                            Me.TextBox11.Focus()
                        End If
                    End If
                End If
            Next
            ' The key comes from Validar_Tabla on CLIENTES by NUMCLIENTE, and that value becomes
            ' CodCliente when the line is committed.
            TextBox10.Tag = sentFuncion.Validar_Tabla("CODCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox10.Text, EmpCodigo)

            Me.Label2.Text = sentFuncion.Descripcion_Tabla("LTRIM(RTRIM(NOMBRE)+' '+ RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox10.Text, EmpCodigo)

        End If

    End Sub

    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down

                Me.TextBox10.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter goes to the first detail field. Key code 42 opens the cost-centre search and fills
    ''' code, number and description when a row is chosen.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.TextBox10.Focus()
        End If
        If Asc(e.KeyChar) = 42 Then
            MdBuscador.Buscar_Tabla_Ultimo("CENTROCOSTO", "DESCENTRO", "CODCENTRO", "NUMCENTRO", "", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> 0 Then
                Me.TextBox16.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox16.Text = MdBuscador.Campo_numero_tablas
                Me.Label15.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Runs only for a non-empty entry: the shared check, then the cost-centre key into Tag (saved
    ''' by Grabar) and the description into Label15.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim <> "" Then
            Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox16, Me.Label15, "CODCENTRO", "CENTROCOSTO", "DESCENTRO", "NUMCENTRO", EmpCodigo), Nothing)
            TextBox16.Tag = sentFuncion.Validar_Tabla("CODCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox16.Text, EmpCodigo)
            Label15.Text = sentFuncion.Descripcion_Tabla("DESCENTRO", "CENTROCOSTO", "NUMCENTRO", TextBox16.Text, EmpCodigo)

        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox14. Key code 42 searches procedures limited to
    ''' PROCEDIMIENTOEXTRAMUROCONDICION = 1, putting the number in this box and the description in
    ''' TextBox3.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.TextBox14.Focus()
        End If
        If Key = 42 Then
            MdBuscador.Buscar_Tabla("PROCEDIMIENTOEXTRAMURO", "DESPROCEDIMIENTOEXTRAMURO", "CODPROCEDIMIENTOEXTRAMURO", "NUMPROCEDIMIENTOEXTRAMURO", "Servicios a Realizar", "PROCEDIMIENTOEXTRAMUROCONDICION = 1 AND CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox11.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox11.Text = MdBuscador.Campo_numero_tablas
                Me.TextBox3.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' While editing, a picked procedure must have PROCEDIMIENTOEXTRAMUROCONDICION of at least 1,
    ''' or focus returns to the box. A Tag of 0 only prompts for a code.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox11, Me.Label13, "CODPROCEDIMIENTOEXTRAMURO", "PROCEDIMIENTOEXTRAMURO", "DESPROCEDIMIENTOEXTRAMURO", "NUMPROCEDIMIENTOEXTRAMURO", EmpCodigo), WinPopup1)
        If Me.cmdGrabar.Enabled = True Then
            If TextBox11.Tag <> 0 Then
                If funcion.Validar_Tabla("PROCEDIMIENTOEXTRAMUROCONDICION", "PROCEDIMIENTOEXTRAMURO", "CODPROCEDIMIENTOEXTRAMURO", CType(TextBox11.Tag, String), EmpCodigo) < 1 Then
                    Mensaje("El codigo " & TextBox3.Text.Trim & " no corresponde a un Procedimiento para Extra Muro", WinPopup1)
                    TextBox11.Focus()
                    Exit Sub
                End If
                Me.TextBox14.Focus()
            Else
                Mensaje("ingrese el Código del Procedimiento", Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reprint button: resolves the shown number to a sheet key first. A 0 result means no such
    ''' sheet, so the search button is re-enabled instead of printing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim CodAjuste As Long
        CodAjuste = sentFuncion.Validar_Tabla("CODPACIENTETELEMARKETING", "PACIENTETELEMARKETING", "NUMPACIENTETELEMARKETING", Textbox4.Text, EmpCodigo)
        If CodAjuste = 0 Then
            Mensaje("No existe Número de planilla " & Textbox4.Text & " para imprimir !!!", WinPopup1)
            cmdBuscar.Focus()
            cmdBuscar.Enabled = True
        Else
            ImprimirComprobante()
        End If
    End Sub

    ''' <summary>
    ''' After the shared check, the key and description are looked up by order number. A description
    ''' of "0" is taken as not found and leaves the label blank; the same rule is used for TextBox14
    ''' and TextBox5.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        Dim Descrip As String
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox17, Me.Label23, "CODORDENESTUDIO", "ORDENESTUDIO", "DESORDENESTUDIO", "NUMORDENESTUDIO", EmpCodigo), Nothing)
        TextBox17.Tag = sentFuncion.Validar_Tabla("CODORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox17.Text, EmpCodigo)
        Descrip = sentFuncion.Descripcion_Tabla("DESORDENESTUDIO", "ORDENESTUDIO", "NUMORDENESTUDIO", TextBox17.Text, EmpCodigo)
        If Descrip = "0" Then
            Label23.Text = ""
        Else
            Label23.Text = Descrip

        End If

    End Sub

    ''' <summary>
    ''' Same look-up pattern for the study/procedure code; focus then moves on to TextBox17 whether
    ''' or not a description was found.
    ''' </summary>
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Dim Descrip As String
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox14, Me.Label18, "CODESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "DESESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", EmpCodigo), Nothing)
        TextBox14.Tag = sentFuncion.Validar_Tabla("CODESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", TextBox14.Text, EmpCodigo)
        Descrip = sentFuncion.Descripcion_Tabla("DESESTUDIOPROCEDIMIENTO", "ESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", TextBox14.Text, EmpCodigo)
        If Descrip = "0" Then
            Label18.Text = ""

        Else
            Label18.Text = Descrip
        End If

        TextBox17.Focus()

    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.TextBox17.Focus()
        End If
        If Key = 42 Then
            MdBuscador.Buscar_Tabla("ESTUDIOPROCEDIMIENTO", "DESESTUDIOPROCEDIMIENTO", "CODESTUDIOPROCEDIMIENTO", "NUMESTUDIOPROCEDIMIENTO", "Buscar Estudio/Procedimiento", " CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox14.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox14.Text = MdBuscador.Campo_numero_tablas
                Me.Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox17_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.TextBox5.Focus()
        End If
        If Key = 42 Then
            MdBuscador.Buscar_Tabla("ORDENESTUDIO", "DESORDENESTUDIO", "CODORDENESTUDIO", "NUMORDENESTUDIO", "Buscar Orden Estudio", " CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox17.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox17.Text = MdBuscador.Campo_numero_tablas
                Me.Label23.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
            Case Keys.Down
                Me.TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox11.Focus()
            Case Keys.Down
                Me.TextBox17.Focus()
        End Select
    End Sub



    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
            Case Keys.Down
                Me.TextBox14.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Last field of a detail line: after its look-up, leaving it commits the line through
    ''' agregarDetalle unless all five detail boxes are empty, in which case the user is asked to
    ''' fill them.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim Descrip As String
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox5, Me.Label7, "CODINTERCONSULTAS", "INTERCONSULTAS", "DESINTERCONSULTAS", "NUMINTERCONSULTAS", EmpCodigo), Nothing)
        TextBox5.Tag = sentFuncion.Validar_Tabla("CODINTERCONSULTAS", "INTERCONSULTAS", "NUMINTERCONSULTAS", TextBox5.Text, EmpCodigo)
        Descrip = sentFuncion.Descripcion_Tabla("DESINTERCONSULTAS", "INTERCONSULTAS", "NUMINTERCONSULTAS", TextBox5.Text, EmpCodigo)
        If Descrip = "0" Then
            Label7.Text = ""
        Else
            Label7.Text = Descrip

        End If

        If TextBox10.Text = "" And TextBox11.Text = "" And TextBox14.Text = "" And TextBox17.Text = "" And TextBox5.Text = "" Then
            Mensaje("Ingrese los datos para el Detalle", WinPopup1)
            TextBox10.Focus()
        Else
            agregarDetalle()
            limpiarDetalle()
        End If
    End Sub

    ''' <summary>
    ''' Enter wraps focus back to TextBox10. Focus leaving this box fires its Validated handler,
    ''' which commits the line. Key code 42 opens the inter-consult search.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Key As Short = Asc(e.KeyChar)
        If Key = Keys.Enter Then
            Me.TextBox10.Focus()
        End If
        If Key = 42 Then
            MdBuscador.Buscar_Tabla("INTERCONSULTAS", "DESINTERCONSULTAS", "CODINTERCONSULTAS", "NUMINTERCONSULTAS", "Buscar Inter Consultas", " CODEMPRESA = ", "", "", "", "", "", "", "", "", "", "", "")
            If MdBuscador.Campo_clave_tablas <> "0" Then
                Me.TextBox5.Tag = MdBuscador.Campo_clave_tablas
                Me.TextBox5.Text = MdBuscador.Campo_numero_tablas
                Me.Label7.Text = MdBuscador.Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If Key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub
End Class
End Namespace

' Maintains, per supplier, stamp ("timbrado") records: a timbrado number, a 6-digit branch plus
' point-of-issue prefix, a from/to pair of 13-character document numbers, a validity date span and
' an active flag. On load the form reads its window state and gradient colours from ElriVo.xml,
' loads the company's supplier codes into dtCodigo, and shows the current supplier's rows in the
' dGCotizacion grid; on closing it writes the window state and colours back to that file. The
' estado field selects the save path: 0 inserts and 2 modifies a row picked from the grid or from
' the search. cmdGrabarCoti_Click checks the prefix and the range order, then GrabarDetPc runs
' field checks, duplicate lookups and the write. TextBox4.Tag carries the internal supplier code
' that every query and save reads.
Imports System.Reflection
Imports System.Data.SqlClient
Imports SentRangoComprobante.RangoComprobante
Imports System.Xml
Imports System.IO
Imports SentRangoComprobanteDetalle.SentRangoComprobanteDetalle

Namespace Stock
Partial Public Class ProveedorTimbrado
    Inherits System.Windows.Forms.Form
#Region " Int's y Clases "
    ''' <summary>
    ''' SentRangoComprobante supplies the supplier-code and header tables, and
    ''' SentRangoComprobanteDetalle supplies the grid loads, insert, modify and delete; both are
    ''' created with the form and live as long as it does.
    ''' </summary>
    Private SentRangoComprobante As New SentRangoComprobante.RangoComprobante
    Private SentRangoComprobanteDetalle As New SentRangoComprobanteDetalle.SentRangoComprobanteDetalle
    ''' <summary>
    ''' Stays True until VerificarDatos first fills dtCodigo; after that VerificarDatos only
    ''' rebinds, so Anterior, Siguiente and Ultimo move through the table loaded that first time.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' Colour names are filled only by ColorChanged and are written into ElriVo.xml by _Closing.
    ''' </summary>
    Private color1, color2 As String
    ''' <summary>
    ''' texto creates this table empty; VerificarDatos calls Rows.Clear on it before replacing it,
    ''' so texto must run before VerificarDatos.
    ''' </summary>
    Dim dtCodigo As DataTable
    Dim dtDescripcion As DataTable
    Dim condicion_guardar As Boolean
    ''' <summary>
    ''' DGStyle maps its table style to the name "Resultado", so its column layout applies only to a
    ''' bound table carrying that TableName.
    ''' </summary>
    Dim dt As New DataTable("Resultado")
    ''' <summary>
    ''' 0 means a new entry and 2 means editing a row chosen from the grid or the search;
    ''' GrabarDetPc inserts for 0, modifies for 2, and writes nothing for any other value.
    ''' </summary>
    Dim estado As Long = 0
    ''' <summary>
    ''' Set to 1 when CheckBox1 is checked and to 0 otherwise, just before each insert or modify.
    ''' </summary>
    Dim activo As Long
    Dim CODRANGO As Long
    ''' <summary>
    ''' These three hold results of the duplicate lookups in GrabarDetPc; equality with the entered
    ''' text is read as "a matching row already exists".
    ''' </summary>
    Dim DESDENUMERO As String
    Dim HASTANUMERO As String
    Dim NUMTIMBRADO As String
    ''' <summary>
    ''' Snapshot of the selected row's range, timbrado and active box, taken after a grid click or a
    ''' search.
    ''' </summary>
    Dim DESDENUMERO_TEMP As String
    Dim HASTANUMERO_TEMP As String
    Dim NUMTIMBRADO_TEMP As String
    Dim ESTADO_CHEK As Boolean
    ''' <summary>
    ''' Result of the ESTADOTIMBRADO lookup in the modify path, compared with activo.
    ''' </summary>
    Dim ACTIVO_RANGO As Long
    ''' <summary>
    ''' Set only in the insert branch of GrabarDetPc, from a lookup by supplier and prefix.
    ''' </summary>
    Dim PUNTOEXPEDICION As String
    ''' <summary>
    ''' Supplier code found in PROVEEDORTIMBRADO during a modify; it must equal TextBox4.Tag or the
    ''' change is refused.
    ''' </summary>
    Dim CODPROVEEDOR As String
    ''' <summary>
    ''' Taken from TextBox4.Tag and TextBox12 at the end of a grid click.
    ''' </summary>
    Dim CodProveedorSeleccionado As String
    Dim TimbradoSeleccionado As String
#End Region
#Region " Cod Generado por el Diseñador "
    ''' <summary>
    ''' InitializeComponent builds the controls declared in the designer part of this partial class;
    ''' every other method depends on them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region " Metodos Generados "
    ''' <summary>
    ''' Refresh makes OnPaintBackground redraw the gradient with the new colour, and the names are
    ''' kept so _Closing can store them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints a diagonal linear gradient from TopLeftColor to BottomRightColor over the whole
    ''' client area in place of the plain background fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Drawing.Brush
        ' Errors from building the brush, for example an empty client rectangle while minimised,
        ' are swallowed, leaving that paint pass without a gradient; Finally disposes the brush
        ' whenever one was created.
        Try
            brush = New Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient depends on ClientRectangle, so a resize forces a full repaint; DGStyle is
    ''' rebuilt first, and any error from it is ignored.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try : DGStyle() : Catch ex As Exception : End Try
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario, an
    ''' add entry keyed by the form name holds "1" for maximised; anything else gives Normal. Keys
    ''' with Color1 and Color2 appended hold colour names for Funcion.AColor. Every add entry needs
    ''' a key attribute.
    ''' </summary>
    Private Sub Configuraciones()
        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Archivo As String = asm.Location
        Dim Directorio As String = Archivo
        Directorio = Path.GetDirectoryName(Archivo)
        ' The settings file sits next to the executing assembly; XmlDocument.Load throws if it is
        ' missing, and the Load handler calling this method has no Try.
        Dim fileInfo As New FileInfo(Directorio & "\ElriVo.xml")
        '*** Lectura del XML
        Dim er As New XmlDocument
        er.Load(fileInfo.FullName)
        'Recorriendo el documento
        Dim node As XmlNode
        For Each node In er.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                ' A key equal to the form's Name sets the window state; if several entries share a
                ' key, each is applied in turn and the last one wins.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next node

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it rewrites the value of the matching add entries under
    ''' configuration/Usuario and saves the file. Only keys that already exist are updated; none are
    ''' added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim Archivo As String = asm.Location
        Dim Directorio As String = Archivo
        Directorio = Path.GetDirectoryName(Archivo)
        Dim fileInfo As New FileInfo(Directorio & "\ElriVo.xml")
        '*** Lectura del XML
        Dim er As New XmlDocument
        er.Load(fileInfo.FullName)
        'Recorriendo el documento
        Dim node As XmlNode
        For Each node In er.Item("configuration").Item("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Maximized is stored as "1" and any other state as "0", the same encoding
                    ' Configuraciones reads back.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next node
        ' Save overwrites ElriVo.xml in place with the updated values.
        er.Save(fileInfo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in texto; character code 27 (Escape) closes the form, which
    ''' in turn runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Idle state: only New and Search are enabled, so save, cancel and delete need an entry or a
    ''' selection first.
    ''' </summary>
    Sub HabilitarBotones()
        cmdNuevoCoti.Enabled = True
        cmdGrabarCoti.Enabled = False
        cmdCancelar.Enabled = False
        cmdEliminarCoti.Enabled = False
        cmdBuscar.Enabled = True
    End Sub
    ''' <summary>
    ''' Editing state: all five buttons are enabled, including save and delete.
    ''' </summary>
    Sub DeshabilitarBotones()
        cmdNuevoCoti.Enabled = True
        cmdGrabarCoti.Enabled = True
        cmdCancelar.Enabled = True
        cmdEliminarCoti.Enabled = True
        cmdBuscar.Enabled = True
    End Sub
    ''' <summary>
    ''' The first call loads the supplier codes for EmpCodigo and binds the current one; later calls
    ''' do nothing.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos Then
            dtCodigo.Rows.Clear()
            ' The old table is emptied and then replaced by the one the query returns; bindings
            ' made earlier point to the old table, which is why AsignarDataBinds runs right after.
            dtCodigo = SentRangoComprobante.DsRecorrerCodigoPROVEEDORTIMBRADO(EmpCodigo)
            Call AsignarDataBinds()
            CargarDatos = False
        End If
    End Sub
    ''' <summary>
    ''' Unlike VerificarDatos, this reloads dtCodigo on every call, with a different query, and
    ''' binds the header through AsignarDataBindsBOTONES.
    ''' </summary>
    Sub VerificarDatosRANGOS()
        dtCodigo.Rows.Clear()
        dtCodigo = SentRangoComprobante.recorrer_PROVEEDORTIMBRADO(EmpCodigo)
        Call AsignarDataBindsBOTONES()
    End Sub
#End Region

#Region "METODOS USUARIOS "
    ''' <summary>
    ''' Clears the header fields and the grid and returns to new-entry mode; TextBox4.Tag is kept,
    ''' so a following CargarGrilla still loads the last supplier.
    ''' </summary>
    Sub Limpiar()
        TextBox4.Text = ""
        Label5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        ' TextBox13 holds the ESTADOTIMBRADO text ("SI" or otherwise) behind CheckBox1 and stays
        ' hidden.
        TextBox13.Visible = False
        dGCotizacion.DataSource = Nothing
        estado = 0
    End Sub
    ''' <summary>
    ''' Creates the two tables that the binding methods clear and replace, sets the captions, and
    ''' hooks Escape-to-close.
    ''' </summary>
    Sub texto()
        dtCodigo = New DataTable("CODIGO")
        dtDescripcion = New DataTable("DESCRIPCION")
        Label4.Text = "Proveedor*"
        Label7.Text = "Desde Nro."
        Label10.Text = "Hasta Nro."
        Label16.Text = "Sucursal + Punto de Expedición"
        Label17.Text = "Timbrado Nro."
        Label1.Text = "Fecha Inicio Validez"
        Label15.Text = "Fecha Validez"
        Label18.Text = "Activo"

        'botones
        Tool.SetToolTip(cmdBuscar, "Busca estado de Comprobantes")
        dGCotizacion.CaptionText = "Proveedores"
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub
    ''' <summary>
    ''' Order matters: texto must create dtCodigo before VerificarDatos clears it, and
    ''' Configuraciones applies the saved window state before the data is loaded.
    ''' </summary>
    Private Sub ProveedorTimbrado_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        cmdNuevoCoti.Focus()
        ' Leaves the form in new-entry mode so a first save inserts.
        estado = 0
    End Sub
#End Region

#Region " Botones "
    ''' <summary>
    ''' These button handlers carry no Handles clause, so they run only if attached elsewhere.
    ''' </summary>
    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Nuevo()
    End Sub
    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modificar()
    End Sub
    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Grabar()
    End Sub
    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Cancelar()
    End Sub
    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Eliminar()
    End Sub
    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Primero()
    End Sub
    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Anterior()
    End Sub
    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Siguiente()
    End Sub
    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ultimo()
    End Sub
    Private Sub cmdbuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub
#End Region

#Region " Manipulacion del Data  "
    Public Sub Nuevo()

    End Sub
    Public Sub Modificar()

    End Sub
    ''' <summary>
    ''' Requires a supplier number in TextBox4 and returns focus there when it is blank.
    ''' </summary>
    Sub Grabar()
        If TextBox4.Text.Trim = "" Then
            MsgBox("Debe cargar un codigo de Proveedor....", MsgBoxStyle.OkOnly)
            TextBox4.Focus()
            Exit Sub
        Else

        End If
    End Sub
    Public Sub Eliminar()

    End Sub
    ''' <summary>
    ''' Reloads dtCodigo, moves to its first row, then binds again so the header reflects the
    ''' supplier at position 0.
    ''' </summary>
    Public Sub Primero()

        VerificarDatosRANGOS()
        Me.BindingContext(dtCodigo).Position = 0
        Call AsignarDataBindsBOTONES()


    End Sub
    Public Sub Anterior()

        VerificarDatos()
        ' CurrencyManager clamps Position to the valid range, so at row 0 subtracting 1 leaves the
        ' position at 0.
        Me.BindingContext(dtCodigo).Position -= 1
        Call AsignarDataBinds()

    End Sub
    Public Sub Siguiente()

        VerificarDatos()
        ' At the last row adding 1 is clamped, so the position stays on that row.
        Me.BindingContext(dtCodigo).Position += 1
        Call AsignarDataBinds()

    End Sub
    Public Sub Ultimo()

        VerificarDatos()
        ' With 5 rows Count - 1 is 4, which moves to the last row.
        Me.BindingContext(dtCodigo).Position = Me.BindingContext(dtCodigo).Count - 1
        Call AsignarDataBinds()

    End Sub
    Public Sub Buscar()

        ' Opens the shared lookup over suppliers joined with their timbrado rows; the chosen key
        ' and number come back in Campo_clave_tablas and Campo_numero_tablas, and 0 means nothing
        ' was picked.
        Call MdBuscador.Buscar_Tabla("PROVEEDORTIMBRADO PT INNER JOIN PROVEEDOR P ON PT.CODPROVEEDOR = P.CODPROVEEDOR", "P.APELLIDO", " PT.CODPROVEEDOR ", "RTRIM(P.NUMPROVEEDOR)", "Estado de Proveedores", "PT.CODEMPRESA =", "", "", "(CASE PT.ESTADOTIMBRADO WHEN 1 THEN 'ACTIVO' ELSE 'INACTIVO' END )", "Estado", "PT.FECHAINICIOVALIDEZ", "Fecha Inicio Validez", "PT.FECHAVALIDEZ", "Fecha validez", "PT.NUMTIMBRADO", "Timbrado", "", "", 0, "100")

        ' Tag gets the internal code and Text the visible supplier number before
        ' AsignarDataBindsBuscar queries by that Tag.
        If Not Campo_clave_tablas = 0 Then

            TextBox4.Text = Campo_numero_tablas
            TextBox4.Tag = Campo_clave_tablas
            Call AsignarDataBindsBuscar(CType(Campo_clave_tablas, Long), Campo_numero_tablas)


        End If


        ' Edit mode and the snapshot below are set whether or not a row was picked.
        estado = 2

        DESDENUMERO_TEMP = TextBox6.Text
        HASTANUMERO_TEMP = TextBox7.Text
        NUMTIMBRADO_TEMP = TextBox12.Text
        ESTADO_CHEK = CheckBox1.Checked
        DeshabilitarBotones()


    End Sub
    ''' <summary>
    ''' Binds TextBox4.Tag to CODPROVEEDOR of dtCodigo's current row, so moving the BindingContext
    ''' position changes which supplier the queries use; it then loads that supplier's grid and
    ''' blanks the header fields.
    ''' </summary>
    Private Sub AsignarDataBinds()

        'Elimina los Binding del formulario
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()

        'Carga del Formulario
        TextBox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPROVEEDOR"))

        dtDescripcion.Rows.Clear()

        dtDescripcion = SentRangoComprobante.DsRecorrerDescripcionPROVEEDORTIMBRADO(TextBox4.Tag, EmpCodigo)
        CargarGrilla()
        LimpiarDetPc()

    End Sub
    ''' <summary>
    ''' Like AsignarDataBinds, but it fills the header fields from the supplier's range rows instead
    ''' of blanking them.
    ''' </summary>
    Private Sub AsignarDataBindsBOTONES()

        'CABECERA 
        'Elimina los Binding del formulario
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()

        'Carga del Formulario
        TextBox4.DataBindings.Add(New Binding("Tag", dtCodigo, "CODPROVEEDOR"))

        dtDescripcion.Rows.Clear()
        dtDescripcion = SentRangoComprobante.PANTALLA_RANGOS(TextBox4.Tag, EmpCodigo)

        ' The last row returned is shown; if the query returns no rows, Rows(-1) throws.
        With dtDescripcion.Rows(dtDescripcion.Rows.Count - 1)

            TextBox4.Text = .Item("NUMPROVEEDOR")
            Label5.Text = .Item("APELLIDO")
            TextBox6.Text = .Item("DESDENUMERO")
            TextBox7.Text = .Item("HASTANUMERO")
            TextBox11.Text = .Item("PUNTOEXPEDICION")
            TextBox12.Text = .Item("NUMTIMBRADO")
            Fecha1.Text = .Item("FECHAINICIOVALIDEZ")
            Fecha2.Text = .Item("FECHAVALIDEZ")

            TextBox13.Text = .Item("ESTADOTIMBRADO")

            ' Only the exact text "SI" checks the box; any other value leaves it unchecked.
            If TextBox13.Text = "SI" Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If

        End With

        'DETALLE 
        'Carga del Formulario
        CargarGrilla()

    End Sub
    ''' <summary>
    ''' Loads the supplier picked in Buscar, using TextBox4.Tag, which Buscar set just before.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal sucursal As Long, ByVal ip As String)

        'Elimina los Binding del formulario
        TextBox4.DataBindings.Clear()
        Label5.DataBindings.Clear()

        dtDescripcion.Rows.Clear()

        dtDescripcion = SentRangoComprobante.DsRecorrerDescripcionPROVEEDORTIMBRADO_BUSCAR(TextBox4.Tag, EmpCodigo)

        'Carga del Formulario
        TextBox4.DataBindings.Add(New Binding("Text", dtDescripcion, "NUMPROVEEDOR"))
        Label5.DataBindings.Add(New Binding("Text", dtDescripcion, "APELLIDO"))
        TextBox4.DataBindings.Clear()
        Call CargarGrilla_BUSCAR()

    End Sub
    Private Sub TextBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

    End Sub
    Private Sub TextBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

    End Sub
    Private Sub TextBox3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)


    End Sub
    ''' <summary>
    ''' Characters not in StringCadena become 0 and are swallowed; Enter moves to the timbrado box
    ''' and '*' (42) opens the supplier lookup. Both act only if StringCadena contains those
    ''' characters, because a filtered key is already 0 when they are tested.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox12.Focus()
        End If
        If KeyAscii = 42 Then
            Call MdBuscador.Buscar_Tabla("PROVEEDOR", "RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "CODPROVEEDOR", "NUMPROVEEDOR", "Proveedor", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "100")
            If Not Campo_clave_tablas = 0 Then

                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas

            End If
            ' The '*' is marked handled so it is not typed into the box.
            eventArgs.Handled = True
        End If
        If KeyAscii = 0 Then

            eventArgs.Handled = True

        End If
    End Sub
    ''' <summary>
    ''' Accepts digits, backspace, Enter and '*'; every other key becomes 0 and is swallowed, and
    ''' Enter moves on to the "to" number.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Palabra
        Palabra = "0123456789" & Chr(8) & ChrW(13) & "*"
        If InStr(Palabra, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox7.Focus()
        End If
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter as TextBox6; Enter goes to the prefix box, or to Save when that box is disabled
    ''' after a grid pick.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Palabra
        Palabra = "0123456789" & Chr(8) & ChrW(13) & "*"
        If InStr(Palabra, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            If TextBox11.Enabled Then
                TextBox11.Focus()
            Else
                cmdGrabarCoti.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' No Handles clause, so this runs only if attached elsewhere.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            cmdGrabarCoti.Focus()
        End If
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)

    End Sub
    ''' <summary>
    ''' The arrow keys follow the entry order supplier, timbrado, start date, end date, from, to,
    ''' prefix, Save; Up from the supplier box jumps to the start date.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha1.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox12.Focus()

        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha1.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox7.Focus()

        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox6.Focus()

            Case System.Windows.Forms.Keys.Down
                If TextBox11.Enabled Then
                    TextBox11.Focus()
                Else
                    TextBox4.Focus()
                End If
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox7.Focus()

            Case System.Windows.Forms.Keys.Down
                cmdGrabarCoti.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' Turns the typed supplier number into the internal code held in Tag; Validar_Tabla giving 0
    ''' is treated as "not found", and the field is cleared and refocused.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextBox4.Validated
        'veremos si el codigo no es null
        If TextBox4.Text.Trim() <> "" Then

            'verifica que exista en la tabla
            TextBox4.Tag = funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDOR", "NUMPROVEEDOR", TextBox4.Text, EmpCodigo)

            'Si no existe
            If TextBox4.Tag = 0 Then
                MsgBox("Codigo No Existe!!!", MsgBoxStyle.OkOnly)
                TextBox4.Text = ""
                Label5.Text = ""
                TextBox4.Focus()
            Else
                'Coloca la descripcion en la etiqueta
                Label5.Text = funcion.Descripcion_Tabla("RTRIM(NOMBRE)+' '+RTRIM(APELLIDO)", "PROVEEDOR", "CODPROVEEDOR", TextBox4.Tag, EmpCodigo)
            End If

            'si el codigo es null
        Else
            ' A blank box sets Tag to 0, so later grid loads use code 0.
            Label5.Text = ""
            TextBox4.Tag = 0
        End If
    End Sub
    ''' <summary>
    ''' Loads every timbrado row for the supplier in Tag; when the grid is visible and rows exist it
    ''' restyles, binds and puts the current cell on the last row. An empty result unbinds the grid
    ''' and drops its style, and when the grid is hidden only dt is refreshed.
    ''' </summary>
    Private Sub CargarGrilla()
        dt = SentRangoComprobanteDetalle.CargarDetPcPROVEEDORTIMBRADO(EmpCodigo, CType(TextBox4.Tag, Long))

        If dGCotizacion.Visible = True Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGCotizacion.DataSource = dt
                ' With 3 rows the current cell becomes (2, 0), the last row's first column.
                Dim fila As Integer = dt.Rows.Count - 1
                Dim celda As New DataGridCell(fila, 0)
                dGCotizacion.CurrentCell = celda
            Else
                dGCotizacion.TableStyles.Clear()
                dGCotizacion.DataSource = Nothing
            End If
        End If

    End Sub
    ''' <summary>
    ''' Same as CargarGrilla but with the search query, and it also fills the header fields from the
    ''' last returned row.
    ''' </summary>
    Private Sub CargarGrilla_BUSCAR()
        dt = SentRangoComprobanteDetalle.CargarDetPcPROVEEDORTIMBRADO_BUSCAR(EmpCodigo, CType(TextBox4.Tag, Long))

        If dGCotizacion.Visible = True Then
            If dt.Rows.Count <> 0 Then
                DGStyle()
                dGCotizacion.DataSource = dt
                Dim fila As Integer = dt.Rows.Count - 1
                Dim celda As New DataGridCell(fila, 0)
                dGCotizacion.CurrentCell = celda

                'CABECERA
                With dt.Rows(dt.Rows.Count - 1)
                    TextBox4.Text = .Item("NUMPROVEEDOR")
                    Label5.Text = .Item("APELLIDO")
                    TextBox6.Text = .Item("DESDENUMERO")
                    TextBox7.Text = .Item("HASTANUMERO")
                    TextBox11.Text = .Item("PUNTOEXPEDICION")
                    TextBox12.Text = .Item("NUMTIMBRADO")
                    Fecha1.Text = .Item("FECHAINICIOVALIDEZ")
                    Fecha2.Text = .Item("FECHAVALIDEZ")

                    TextBox13.Text = .Item("ESTADOTIMBRADO")

                    If TextBox13.Text = "SI" Then
                        CheckBox1.Checked = True
                    Else
                        CheckBox1.Checked = False
                    End If
                End With

            Else
                dGCotizacion.TableStyles.Clear()
                dGCotizacion.DataSource = Nothing
            End If

        End If
        ' Focus returns to the supplier box whether or not rows were found.
        TextBox4.Focus()
    End Sub
    ''' <summary>
    ''' Toggles the grid; while it is hidden, CargarGrilla and CargarGrilla_BUSCAR skip binding.
    ''' </summary>
    Sub Grilla()
        If dGCotizacion.Visible = True Then

            dGCotizacion.Visible = False
        Else
            dGCotizacion.Visible = True
        End If
    End Sub
    Private Sub DGStyle()
        Dim TableStyle As New DataGridTableStyle
        ' Column order is fixed because dGCotizacion_MouseUp reads cells by index: 0 CODPROVEEDOR,
        ' 1 from, 2 to, 3 prefix, 4 timbrado, 5 start date, 6 end date, 7 active, 8 APELLIDO, 9
        ' NUMPROVEEDOR.
        TableStyle.MappingName = "Resultado"

        'Indicamos: colores de la tabla, fila sobre la que estamos
        'y colores de la fila seleccionada
        TableStyle.AlternatingBackColor = Color.LightGray
        Dim IdColStyle As New DataGridTextBoxColumn
        With IdColStyle
            .MappingName = "CODPROVEEDOR" 'nombre del campo d la tabla
            .HeaderText = "CodProveedor" 'Texto que se muestra como cabecera
            .Width = 0 'Aqui le indicamos que se oculta, porque no se muestra
        End With

        TableStyle.GridColumnStyles.Add(IdColStyle)

        IdColStyle = New DataGridTextBoxColumn
        With IdColStyle
            .MappingName = "DESDENUMERO"
            .HeaderText = "Desde Nro."
            .Width = 90
        End With
        TableStyle.GridColumnStyles.Add(IdColStyle)

        IdColStyle = New DataGridTextBoxColumn
        With IdColStyle
            .MappingName = "HASTANUMERO"
            .HeaderText = "Hasta Nro."
            .Width = 90
        End With


        TableStyle.GridColumnStyles.Add(IdColStyle)
        IdColStyle = New DataGridTextBoxColumn
        With IdColStyle
            .MappingName = "PUNTOEXPEDICION"
            .HeaderText = "Punto Exp."
            .Width = 60
        End With
        TableStyle.GridColumnStyles.Add(IdColStyle)

        IdColStyle = New DataGridTextBoxColumn
        With IdColStyle
            .MappingName = "NUMTIMBRADO"
            .HeaderText = "Timbrado"
            .Width = 70
        End With
        TableStyle.GridColumnStyles.Add(IdColStyle)

        IdColStyle = New DataGridTextBoxColumn
        With IdColStyle
            .MappingName = "FECHAINICIOVALIDEZ"
            .HeaderText = "Inicio Validez"
            .Width = 80
        End With
        TableStyle.GridColumnStyles.Add(IdColStyle)

        IdColStyle = New DataGridTextBoxColumn
        With IdColStyle
            .MappingName = "FECHAVALIDEZ"
            .HeaderText = "Validez"
            .Width = 70
        End With
        TableStyle.GridColumnStyles.Add(IdColStyle)

        IdColStyle = New DataGridTextBoxColumn
        With IdColStyle
            .MappingName = "ESTADOTIMBRADO" 'nombre del campo d la tabla
            .HeaderText = "Activo" 'Texto que se muestra como cabecera
            .Width = 35
        End With

        TableStyle.GridColumnStyles.Add(IdColStyle)

        IdColStyle = New DataGridTextBoxColumn
        With IdColStyle
            .MappingName = "APELLIDO" 'nombre del campo d la tabla
            .HeaderText = "Proveedor" 'Texto que se muestra como cabecera
            .Width = 240
        End With

        TableStyle.GridColumnStyles.Add(IdColStyle)

        IdColStyle = New DataGridTextBoxColumn
        With IdColStyle
            .MappingName = "NUMPROVEEDOR" 'nombre del campo d la tabla
            .HeaderText = "Num. Proveedor" 'Texto que se muestra como cabecera
            .Width = 90
        End With

        TableStyle.GridColumnStyles.Add(IdColStyle)
        TableStyle.SelectionBackColor = Color.PaleGreen
        ' A DataGrid refuses two table styles with the same MappingName, and DGStyle runs on every
        ' resize and reload, so the old style is removed before the new one is added.
        dGCotizacion.TableStyles.Clear()

        dGCotizacion.TableStyles.Add(TableStyle)
        ' Read-only, so clicks select rows for editing in the header fields rather than editing
        ' cells.
        dGCotizacion.ReadOnly = True
    End Sub
    Private Sub dGCotizacion_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGCotizacion.MouseUp
        ' Any failure inside this Try, such as a click outside the rows where the hit row is -1,
        ' is swallowed, and the assignments after the failing one are skipped.
        Try
            Dim myDataGrid As DataGrid = sender
            Dim HTI As DataGrid.HitTestInfo
            HTI = myDataGrid.HitTest(e.X, e.Y)
            TextBox6.Text = dGCotizacion(HTI.Row, 1)
            TextBox7.Text = dGCotizacion(HTI.Row, 2)
            TextBox11.Text = dGCotizacion(HTI.Row, 3)
            TextBox12.Text = dGCotizacion(HTI.Row, 4)
            Fecha1.Text = dGCotizacion(HTI.Row, 5)
            Fecha2.Text = dGCotizacion(HTI.Row, 6)
            TextBox13.Text = dGCotizacion(HTI.Row, 7)

            If TextBox13.Text = "SI" Then
                CheckBox1.Checked = True
            Else
                CheckBox1.Checked = False
            End If

            Label5.Text = dGCotizacion(HTI.Row, 8)

            TextBox4.Text = dGCotizacion(HTI.Row, 9)

            ' The internal supplier code is looked up again from the number shown in column 9.
            TextBox4.Tag = funcion.Validar_Tabla("CODPROVEEDOR ", "PROVEEDOR ", "NUMPROVEEDOR ", TextBox4.Text, EmpCodigo)

            dGCotizacion.Select(HTI.Row)


            CODRANGO = CType(dGCotizacion(HTI.Row, 12), Long)


            DESDENUMERO_TEMP = TextBox6.Text
            HASTANUMERO_TEMP = TextBox7.Text
            NUMTIMBRADO_TEMP = TextBox12.Text
            ESTADO_CHEK = CheckBox1.Checked

            TextBox4.Focus()
        Catch
        Finally

        End Try

        ' These steps sit outside the Try, so edit mode starts even when copying the row failed.
        estado = 2
        DeshabilitarBotones()

        CodProveedorSeleccionado = TextBox4.Tag
        TimbradoSeleccionado = TextBox12.Text

        ' Supplier, timbrado and prefix are locked while editing, so only the range, dates and
        ' active box can change; cmdNuevoCoti_Click unlocks all three.
        TextBox4.Enabled = False
        TextBox12.Enabled = False
        TextBox11.Enabled = False


    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, focusing the offending field;
    ''' estado then picks insert or modify.
    ''' </summary>
    Sub GrabarDetPc()

        If TextBox4.Text.Trim = "" Then
            MsgBox("No se ha cargado un Proveedor valido", MsgBoxStyle.OkOnly)
            TextBox4.Focus()
            Exit Sub
        End If

        If TextBox12.Text.Trim = "" Then
            MsgBox("No se ha cargado un Timbrado valido", MsgBoxStyle.OkOnly)
            TextBox12.Focus()
            Exit Sub
        End If

        If Not SoloDigitos(TextBox12.Text) Then
            MsgBox("El Timbrado solo admite dígitos.", MsgBoxStyle.OkOnly)
            TextBox12.Focus()
            Exit Sub
        End If

        If Not SoloDigitos(TextBox11.Text) Then
            MsgBox("La SUCURSAL + PUNTO DE EXPEDICIÓN solo admite dígitos.", MsgBoxStyle.OkOnly)
            TextBox11.Focus()
            Exit Sub
        End If

        ' "  /  /    " is the text an empty date field shows with its DD/MM/AAAA mask.
        If Fecha1.Text = "  /  /    " Then
            MsgBox("Ingrese la fecha (DD/MM/AAAA)")
            Fecha1.Focus()
            Exit Sub
        End If

        If Fecha2.Text = "  /  /    " Then
            MsgBox("Ingrese la fecha (DD/MM/AAAA)")
            Fecha2.Focus()
            Exit Sub
        End If

        If TextBox6.Text.Trim = "" Then
            MsgBox("No se ha cargado un Valor valido", MsgBoxStyle.OkOnly)
            TextBox6.Focus()
            Exit Sub
        End If

        If TextBox7.Text.Trim = "" Then
            MsgBox("No se ha cargado un Valor valido", MsgBoxStyle.OkOnly)
            TextBox7.Focus()
            Exit Sub
        End If

        If estado = 0 Then 'Nuevo


            Dim CADENA As String
            CADENA = Fecha1.Text
            Dim MICADENITA As Integer = CADENA.Length()

            ' Besides the empty mask, a text shorter than 8 characters counts as missing.
            If CADENA = "  /  /    " Or MICADENITA < 8 Then

                MsgBox("Ingrese la fecha (DD/MM/AAAA)")
                Fecha1.Focus()

                Exit Sub
            End If

            Dim CADENA2 As String

            CADENA2 = Fecha2.Text

            Dim MICADENITA2 As Integer = CADENA2.Length()

            If CADENA2 = "  /  /    " Or MICADENITA2 < 8 Then

                MsgBox("Ingrese la fecha (DD/MM/AAAA)")
                Fecha2.Focus()

                Exit Sub
            End If

            If CheckBox1.Checked = True Then
                activo = 1
            Else
                activo = 0
            End If


            PUNTOEXPEDICION = funcion.Descripcion_Tabla("PUNTOEXPEDICION", "PROVEEDORTIMBRADO", "CODPROVEEDOR = " & TextBox4.Tag & " AND PUNTOEXPEDICION", TextBox11.Text, EmpCodigo)
            DESDENUMERO = funcion.Descripcion_Tabla("DESDENUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox4.Tag & " AND NUMTIMBRADO = " & TextBox12.Text & " AND PUNTOEXPEDICION = " & TextBox11.Text & " AND DESDENUMERO", TextBox6.Text, EmpCodigo)
            HASTANUMERO = funcion.Descripcion_Tabla("HASTANUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR=" & TextBox4.Tag & " AND NUMTIMBRADO = " & TextBox12.Text & " AND PUNTOEXPEDICION = " & TextBox11.Text & " AND HASTANUMERO ", TextBox7.Text, EmpCodigo)
            ' This lookup excludes the current supplier, so a match means the same timbrado number
            ' belongs to another supplier.
            NUMTIMBRADO = funcion.Descripcion_Tabla("NUMTIMBRADO", "PROVEEDORTIMBRADO", "CODPROVEEDOR <> " & TextBox4.Tag & " AND NUMTIMBRADO", TextBox12.Text.Trim, EmpCodigo)

            ' The stored validity span is looked up by the prefix found above and the supplier,
            ' for the overlap check below.
            Dim INICIO_VALIDEZ As String = funcion.Descripcion_Tabla("FECHAINICIOVALIDEZ", "PROVEEDORTIMBRADO", "PUNTOEXPEDICION = " & PUNTOEXPEDICION & " AND CODPROVEEDOR ", TextBox4.Tag, EmpCodigo)

            Dim FECHA_VALIDEZ As String = funcion.Descripcion_Tabla("FECHAVALIDEZ", "PROVEEDORTIMBRADO", "PUNTOEXPEDICION = " & PUNTOEXPEDICION & " AND CODPROVEEDOR ", TextBox4.Tag, EmpCodigo)


            If NUMTIMBRADO = TextBox12.Text.Trim Then
                MsgBox("Ya existe un proveedor con ese timbrado. Favor verificar!!!", MsgBoxStyle.OkOnly)
                TextBox4.Focus()
                cmdGrabarCoti.Enabled = True
                cmdEliminarCoti.Enabled = True
                cmdCancelar.Enabled = True
                dGCotizacion.Visible = True
                Exit Sub
            End If


            ' An identical from/to pair for the same supplier, timbrado and prefix ends the save
            ' without a message.
            If DESDENUMERO = TextBox6.Text.Trim And HASTANUMERO = TextBox7.Text.Trim Then
                TextBox4.Focus()
                cmdGrabarCoti.Enabled = True
                cmdEliminarCoti.Enabled = True
                cmdCancelar.Enabled = True
                dGCotizacion.Visible = True
                Exit Sub
            End If

            ' When this prefix and timbrado are already stored for the supplier, the entry is
            ' refused only if both new dates fall inside the stored span. Example: stored 01/01 to
            ' 31/12; a new 01/03 to 30/06 is refused, while 01/03 to 31/01 of the next year passes
            ' because the end date lies outside.
            If PUNTOEXPEDICION = TextBox11.Text.Trim And TextBox12.Text.Trim = funcion.Descripcion_Tabla("NUMTIMBRADO", "PROVEEDORTIMBRADO", "CODPROVEEDOR = " & TextBox4.Tag & " AND PUNTOEXPEDICION = " & TextBox11.Text.Trim & " AND NUMTIMBRADO", TextBox12.Text.Trim, EmpCodigo) Then

                If CDate(Fecha1.FechaCadena) >= CDate(INICIO_VALIDEZ) And CDate(Fecha1.FechaCadena) <= CDate(FECHA_VALIDEZ) And CDate(Fecha2.FechaCadena) >= CDate(INICIO_VALIDEZ) And CDate(Fecha2.FechaCadena) <= CDate(FECHA_VALIDEZ) Then
                    MsgBox("Ya existe ese nº de expedicion para este proveedor y sucursal+punto de expedición. Favor verificar!!!", MsgBoxStyle.OkOnly)
                    TextBox4.Focus()
                    cmdGrabarCoti.Enabled = True
                    cmdEliminarCoti.Enabled = True
                    cmdCancelar.Enabled = True
                    dGCotizacion.Visible = True
                    Exit Sub

                End If

            End If


            ' Inserts with the from and to numbers trimmed; on success it reloads the grid and
            ' clears the fields for the next entry, staying in insert mode.
            If SentRangoComprobanteDetalle.InsertarPROVEEDORTIMBRADO(EmpCodigo, CType(TextBox4.Tag, Long), TextBox12.Text, TextBox6.Text.Trim, TextBox7.Text.Trim, UsuCodigo, TextBox11.Text, Fecha1.Text, Fecha2.Text, activo) Then

                MsgBox("Se ha guardado correctamente")
                CargarGrilla()
                NuevoDetPc()
            Else
                MsgBox("Ha ocurrido un error al tratar de guardar")
            End If
        End If
        ' Modify branch, reached after a grid click or a search.
        If estado = 2 Then ' Modificar

            Dim CADENA As String
            CADENA = Fecha1.Text
            Dim MICADENITA As Integer = CADENA.Length()

            Dim CADENA2 As String
            CADENA2 = Fecha2.Text
            Dim MICADENITA2 As Integer = CADENA2.Length()

            If CADENA = "  /  /    " Or MICADENITA < 8 Then

                MsgBox("Ingrese la fecha (DD/MM/AAAA)")
                Fecha1.Focus()

                Exit Sub
            End If

            If CADENA2 = "  /  /    " Or MICADENITA2 < 8 Then

                MsgBox("Ingrese la fecha (DD/MM/AAAA)")
                Fecha2.Focus()

                Exit Sub
            End If

            If CheckBox1.Checked = True Then
                activo = 1
            Else
                activo = 0
            End If

            ' Here the lookups are limited to this supplier and timbrado, with no prefix
            ' condition.
            NUMTIMBRADO = funcion.Descripcion_Tabla("NUMTIMBRADO", "PROVEEDORTIMBRADO", "CODPROVEEDOR =" & TextBox4.Tag & " and NUMTIMBRADO", TextBox12.Text, EmpCodigo)
            DESDENUMERO = funcion.Descripcion_Tabla("DESDENUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR = " & TextBox4.Tag & " and NUMTIMBRADO = " & TextBox12.Text & " AND DESDENUMERO", TextBox6.Text, EmpCodigo)
            HASTANUMERO = funcion.Descripcion_Tabla("HASTANUMERO", "PROVEEDORTIMBRADO", "CODPROVEEDOR = " & TextBox4.Tag & " and NUMTIMBRADO = " & TextBox12.Text & " AND HASTANUMERO", TextBox7.Text, EmpCodigo)

            ' Unlike the insert branch, a matching range only re-enables the buttons and the save
            ' continues.
            If DESDENUMERO = TextBox6.Text.Trim And HASTANUMERO = TextBox7.Text.Trim Then
                TextBox4.Focus()
                cmdGrabarCoti.Enabled = True
                cmdEliminarCoti.Enabled = True
                cmdCancelar.Enabled = True
                dGCotizacion.Visible = True

            End If

            CODPROVEEDOR = funcion.Validar_Tabla("CODPROVEEDOR", "PROVEEDORTIMBRADO", "CODPROVEEDOR", CType(TextBox4.Tag, String), EmpCodigo)
            ACTIVO_RANGO = funcion.Validar_Tabla("ESTADOTIMBRADO", "PROVEEDORTIMBRADO", "ESTADOTIMBRADO", activo, EmpCodigo)
            ' When the dates, prefix and active flag all equal the stored values, the save is
            ' refused.
            If FechaValidezInicio = Fecha1.Text.Trim And FechaValidez = Fecha2.Text.Trim And PUNTOEXPEDICION = TextBox11.Text.Trim And ACTIVO_RANGO = activo Then

                MsgBox("Ya existe un proveedor con esos datos. Favor verificar!!!", MsgBoxStyle.OkOnly)
                TextBox4.Focus()

                cmdGrabarCoti.Enabled = True
                cmdEliminarCoti.Enabled = True
                cmdCancelar.Enabled = True
                dGCotizacion.Visible = True
                Exit Sub
            End If


            ' Supplier and timbrado must match the stored ones; otherwise the modify is refused.
            If CODPROVEEDOR <> TextBox4.Tag Or NUMTIMBRADO <> TextBox12.Text.Trim Then

                MsgBox("No es posible modificar el proveedor o el número de timbrado. Favor verificar!!!", MsgBoxStyle.OkOnly)
                TextBox4.Focus()
                cmdGrabarCoti.Enabled = True
                cmdEliminarCoti.Enabled = True
                cmdCancelar.Enabled = True
                dGCotizacion.Visible = True
                Exit Sub

            End If


            If SentRangoComprobanteDetalle.ModificarPROVEEDORTIMBRADO(EmpCodigo, CType(TextBox4.Tag, Long), TextBox12.Text, TextBox6.Text, TextBox7.Text, UsuCodigo, TextBox11.Text, Fecha1.Text, Fecha2.Text, activo) Then

                MsgBox("Se ha modificado correctamente")
                CargarGrilla()
                NuevoDetPc()
            Else
                MsgBox("Ha ocurrido un error al tratar de modificar")
            End If

            ' After any modify attempt that gets this far, the form returns to new-entry mode.
            estado = 0
        End If

    End Sub
    ''' <summary>
    ''' Trims the value, then accepts only a non-empty string of ASCII digits: " 0010 " gives True,
    ''' "12a" gives False, and "" or all spaces give False.
    ''' </summary>
    Private Function SoloDigitos(ByVal valor As String) As Boolean
        Dim valorRecortado As String = valor.Trim
        If valorRecortado.Length = 0 Then Return False
        For Each c As Char In valorRecortado
            If c < "0"c Or c > "9"c Then Return False
        Next
        Return True
    End Function
    ''' <summary>
    ''' Clears only the text fields; estado and TextBox4.Tag are kept.
    ''' </summary>
    Sub LimpiarDetPc()
        TextBox4.Text = ""
        Label5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""

    End Sub
    ''' <summary>
    ''' Clears the fields and switches to insert mode for the next save.
    ''' </summary>
    Sub NuevoDetPc()
        Call LimpiarDetPc()
        TextBox4.Focus()
        estado = 0
    End Sub
    ''' <summary>
    ''' Needs a supplier, a from and a to value, then asks for confirmation in frmMensaje before
    ''' deleting.
    ''' </summary>
    Sub EliminarDetPc()

        If TextBox4.Text = "" Or TextBox6.Text.Trim = "" Or TextBox7.Text.Trim = "" Then

            MsgBox("No ha elegido un proveedor a eliminar")
            Exit Sub
        End If
        Dim mensaje As New frmMensaje
        mensaje.lblMensaje.Text = "Desea eliminar el proveedor " & Label5.Text & " ?"
        mensaje.ShowDialog()

        If mensaje.DialogResult = Windows.Forms.DialogResult.Yes Then

            If TextBox4.Text = "" Then

                MsgBox("No ha elegido un proveedor a eliminar")
                Exit Sub
            End If

            ' The from and to numbers are converted to Long, so "0010010000001" becomes
            ' 10010000001; non-numeric text throws here.
            If SentRangoComprobanteDetalle.EliminarPROVEEDORTIMBRADO(EmpCodigo, CType(TextBox4.Tag, Long), TextBox12.Text, UsuCodigo, CType(TextBox6.Text.Trim, Long), CType(TextBox7.Text.Trim, Long), Fecha1.Text.Trim, Fecha2.Text.Trim, TextBox11.Text) Then


                MsgBox("El proveedor se ha eliminado")
                CargarGrilla()
                LimpiarDetPc()
                ' After a successful delete the grid is reloaded and the form returns to new-entry
                ' mode.
                estado = 0
            Else
                MsgBox("Ha ocurrido un problema al eliminar el proveedor")
            End If
        End If
        mensaje.Dispose()
    End Sub
    Private Sub cmdGrilla_Click(ByVal sender As Object, ByVal e As EventArgs)
        Grilla()
    End Sub
    ''' <summary>
    ''' Unlocks the fields that a grid pick disables, clears the entry and enables the edit buttons.
    ''' </summary>
    Private Sub cmdNuevoCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        TextBox4.Enabled = True
        TextBox12.Enabled = True
        TextBox11.Enabled = True

        NuevoDetPc()
        DeshabilitarBotones()


    End Sub
    Private Sub cmdGrabarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click
        ' The prefix needs at least 6 characters, for example 001001.
        If Me.TextBox11.Text.Trim.Length() < 6 Then
            MsgBox("Se requiere 6 dígitos para las SUCURSAL + PUNTO DE EXPEDICIÓN. Ej: 001001")
            TextBox11.Focus()
            Exit Sub
        End If
        ' Both numbers must start with the prefix: with prefix "001001", "0010010000001" passes
        ' because its first 6 characters are "001001".
        If TextBox11.Text.Trim <> Strings.Left(TextBox6.Text, 6) Then
            MsgBox("Los PRIMEROS 6 digitos DEBEN ser los MISMOS que la SUCUCRSAL + PUNTO DE EXPEDICIÓN")
            TextBox6.Focus()
            Exit Sub
        End If
        If TextBox11.Text.Trim <> Strings.Left(TextBox7.Text, 6) Then
            MsgBox("Los PRIMEROS 6 digitos DEBEN ser los MISMOS que la SUCUCRSAL + PUNTO DE EXPEDICIÓN")
            TextBox7.Focus()
            Exit Sub
        End If

        ' Compares what follows the first 6 characters as decimals: from "0010010000001" gives 1
        ' and to "0010010000500" gives 500, which passes; an equal or larger from is refused.
        If CDec(TextBox6.Text.Trim.Substring(6)) >= CDec(TextBox7.Text.Trim.Substring(6)) Then
            MsgBox("Rango incorrecto. El DESDE no puede ser MENOR NI IGUAL al HASTA")
            TextBox7.Focus()
            Exit Sub
        End If
        GrabarDetPc()

    End Sub
    ''' <summary>
    ''' Buttons return to idle whether or not the delete went ahead.
    ''' </summary>
    Private Sub cmdEliminarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click
        EliminarDetPc()
        HabilitarBotones()
    End Sub
    ''' <summary>
    ''' Returns False only when both boxes hold numbers and to is less than from, as with from 500
    ''' and to 100. It returns True when either box is non-numeric, and when either box is empty it
    ''' reaches End Function and gives the default False.
    ''' </summary>
    Private Function validacion_numero_recibo() As Boolean

        'verifica que los controles no esten vacios
        If TextBox6.Text.Trim.Length <> 0 And TextBox7.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox6.Text) = True And IsNumeric(TextBox7.Text) = True Then

                If Val(TextBox7.Text.Trim) < Val(TextBox6.Text.Trim) Then
                    Return False
                End If
            End If
            Return True

            'si esta vacio
        Else

        End If
    End Function
    ''' <summary>
    ''' Returns "0" when the range is acceptable; otherwise it returns the message, clears the "to"
    ''' control and focuses it.
    ''' </summary>
    Function validacion_numerorecibo(ByRef textbox_desde As Windows.Forms.Control, ByRef textbox_hasta As Windows.Forms.Control) As String

        'primero verificar que los controles no esten vacios
        Dim rpta As String = "0"
        If textbox_desde.Text.Trim.Length <> 0 And textbox_hasta.Text.Trim.Length <> 0 Then

            'verificar si son numericos
            If IsNumeric(textbox_desde.Text) = True And IsNumeric(textbox_hasta.Text) = True Then

                'verificar si el hasta es menor que el desde
                If Val(textbox_hasta.Text.Trim) < Val(textbox_desde.Text.Trim) Then
                    rpta = "El hasta no puede ser menor que el [DESDE]. Favor Verifique...."
                    textbox_hasta.Text = ""
                    textbox_hasta.Focus()

                End If

            End If
        End If
        Return rpta

    End Function
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox7.Focus()

            Case System.Windows.Forms.Keys.Down
                cmdGrabarCoti.Focus()

        End Select
    End Sub
    ''' <summary>
    ''' No Handles clause, so these TextBox10 handlers run only if attached elsewhere.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)


        If KeyAscii = 13 Then

            If validacion_numero_recibo() = True Then

                GrabarDetPc()
            Else

                MsgBox(validacion_numerorecibo(TextBox6, TextBox7))
            End If
        End If


        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode

            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode

            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down

        End Select
    End Sub
    ''' <summary>
    ''' Enter moves focus to Save and then checks the range; when both boxes are empty,
    ''' validacion_numero_recibo gives False but validacion_numerorecibo gives "0", so no message is
    ''' shown.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)


        If KeyAscii = 13 Then

            cmdGrabarCoti.Focus()
            If validacion_numero_recibo() = True Then

                cmdGrabarCoti.Focus()
            Else

                Dim rpta As String = validacion_numerorecibo(TextBox6, TextBox7)
                If rpta <> "0" Then MsgBox(rpta)
            End If
        End If

        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub
    ''' <summary>
    ''' Only digits and control keys reach the box; Enter, itself a control key, passes and moves
    ''' focus to the start date.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If Char.IsDigit(eventArgs.KeyChar) = True Then
            eventArgs.Handled = False


        ElseIf Char.IsControl(eventArgs.KeyChar) Then
            eventArgs.Handled = False
        Else
            eventArgs.Handled = True

        End If

        If KeyAscii = 13 Then

            Fecha1.Focus()

        End If

        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub cmdCancelar_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub
    ''' <summary>
    ''' Clears the fields, reloads the grid for the supplier still held in Tag and returns the
    ''' buttons to idle.
    ''' </summary>
    Public Sub Cancelar()
        Limpiar()
        CargarGrilla()
        HabilitarBotones()
        TextBox4.Focus()

        TextBox4.Enabled = True
        TextBox12.Enabled = True
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated

    End Sub
    Private Sub Fecha1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox12.Focus()

            Case System.Windows.Forms.Keys.Down
                Fecha2.Focus()

        End Select
    End Sub
    Private Sub Fecha1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then

            Fecha2.Focus()

        End If
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' Validated fires after focus has left, so these length checks warn and pull focus back. Len
    ''' counts every character, spaces included: the prefix needs 6, the timbrado 8, and the from
    ''' and to numbers 13.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Dim cantidad As Integer = Len(TextBox11.Text)
        If cantidad < 6 Then
            MsgBox("Debe ingresar 6 digitos.")
            TextBox11.Focus()
        End If
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Dim cantidad As Integer = Len(TextBox12.Text)

        If cantidad < 8 Then
            MsgBox("Debe ingresar 8 digitos.")
            TextBox12.Focus()
        End If

    End Sub
    Private Sub Fecha2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha1.Focus()

            Case System.Windows.Forms.Keys.Down
                TextBox6.Focus()

        End Select
    End Sub
    Private Sub Fecha2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then

            TextBox6.Focus()
        End If
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim cantidad As Integer = Len(TextBox6.Text)
        If cantidad < 13 Then
            MsgBox("Debe ingresar 13 digitos.")
            TextBox6.Focus()
        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim cantidad As Integer = Len(TextBox7.Text)
        If cantidad < 13 Then
            MsgBox("Debe ingresar 13 digitos.")
            TextBox7.Focus()
        End If
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub
    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged
    End Sub
    Private Sub dGCotizacion_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGCotizacion.Navigate

    End Sub
    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
    End Sub
#End Region

    ''' <summary>
    ''' Cancels any entry, then closes the form, which runs _Closing and saves the window settings.
    ''' </summary>
    Private Sub BSalir_Click(sender As System.Object, e As System.EventArgs) Handles BSalir.Click
        Cancelar()
        Me.Close()
    End Sub
End Class
End Namespace

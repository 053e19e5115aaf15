' Keeps the branch records (SUCURSAL) of the current company, on a form with a diagonal gradient
' background whose two colors and window state are kept in ElriVo.xml next to the assembly. On
' load the form styles its direct child controls, reads the XML settings and fetches the list of
' branch codes into ds. The position of BindingContext(ds, "Table") is the current record; on each
' move the detail row for that code is fetched into DsMover and copied into the edit controls. The
' buttons switch between a browse state and an edit state, and the caption of cmdGrabar ("&Grabar"
' or "&Grabar Mod.") decides whether saving inserts or updates. Pressing '*' in the zone, city and
' account boxes opens search dialogs that put the chosen key in the box's Tag, and Grabar sends
' those Tag values rather than the visible text.
Imports sentSucursal.Sucursal
Imports System.Xml
Imports System.IO
Imports Funcion.Funcion
Imports System.Data.SqlClient
Imports Funcion.Sistema

Namespace stock
Partial Public Class Sucursal
    ''' <summary>
    ''' Helper for key and description lookups (Descripcion_Tabla, Validar_Tabla) and for the
    ''' validated-code checks. One instance serves the whole form.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    Private codZona As String
    ''' <summary>
    ''' Branch data access: the code list, the detail row by code, and insert, update and delete.
    ''' </summary>
    Private sentSucursal As New sentSucursal.Sucursal
    Private cnn As New SqlConnection
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' True means ds must be fetched again on the next VerificarDatos call. It starts True so the
    ''' call in Load fills ds, and Grabar, Cancelar and Eliminar set it back to True.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' List of branch codes for the company. Its binding position is the record the navigation
    ''' buttons move through.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Detail row for one branch code. It is fetched again on every move and copied into the edit
    ''' controls.
    ''' </summary>
    Dim DsMover As New DataSet
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Color names taken from the two pickers in ColorChanged and written to ElriVo.xml when the
    ''' form closes.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String

    ''' <summary>
    ''' Repaints first so the new gradient shows at once. Painting reads the pickers directly; the
    ''' stored names are used only when saving.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a gradient from the top-left picker color to the
    ''' bottom-right one, instead of the plain back color. Any exception is swallowed so painting
    ''' never fails. One example is the exception LinearGradientBrush raises for an empty rectangle
    ''' while the form is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush
        Try
            'Code to specify the colors
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' brush stays Nothing when its constructor threw, so the check must come before
            ' Dispose.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' The gradient depends on the client size, so the whole form is repainted on every resize.
    ''' Without this, only newly exposed strips would be drawn, using the old geometry.
    ''' </summary>
    Private Sub Sucursal_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. The file must exist and contain
    ''' a configuration/Usuario element; nothing here checks this, so doc.Load or the loop throws
    ''' during Load. Each add node needs key and value attributes. Key "Sucursal" with "1" maximizes
    ''' the window; any other value gives Normal.
    ''' </summary>
    Public Sub Configuraciones()
        Dim MyAssembly As Reflection.Assembly
        ' Asignar el assembly a una variable para utilizar después 
        MyAssembly = Reflection.Assembly.GetExecutingAssembly

        'Crear un objeto FileInfo para verificar la existencia de archivo
        Dim archivo As String

        ' The settings file sits in the folder of the running assembly. For an assembly in folder
        ' X, the path is X\ElriVo.xml.
        archivo = MyAssembly.Location
        archivo = Path.GetDirectoryName(archivo)
        archivo = archivo + "\ElriVo.xml"

        Dim fi As New FileInfo(archivo)

        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        Dim node As XmlNode

        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Sucursal" Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' The keys are checked one by one on each add node. If the same key appears more
                ' than once, the last node read wins.
                If node.Attributes.GetNamedItem("key").Value = "SucursalColor1" Then
                    ' The name is read back as Sucursal_Closing wrote it, from the picker color's
                    ' Name.
                    Me.TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "SucursalColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function
    ''' <summary>
    ''' Mirrors Configuraciones: it rewrites the value attribute of the same three keys and saves
    ''' the file over itself. A key missing from the file is not added, so such a setting is neither
    ''' read nor saved. If the file or the configuration/Usuario element is missing, the exception
    ''' propagates out of the Closing event.
    ''' </summary>
    Private Sub Sucursal_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MyAssembly As Reflection.Assembly
        ' Asignar el assembly a una variable para utilizar después 
        MyAssembly = Reflection.Assembly.GetExecutingAssembly

        'Crear un objeto FileInfo para verificar la existencia de archivo
        Dim archivo As String

        archivo = MyAssembly.Location
        archivo = Path.GetDirectoryName(archivo)
        archivo = archivo + "\ElriVo.xml"

        Dim fi As New FileInfo(archivo)

        Dim doc As New XmlDocument
        doc.Load(fi.FullName)
        Dim node As XmlNode

        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                If node.Attributes.GetNamedItem("key").Value = "Sucursal" Then
                    ' Only Maximized maps to "1". A minimized window is saved as "0" and comes
                    ' back as Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "SucursalColor1" Then
                    node.Attributes.GetNamedItem("value").Value = color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "SucursalColor2" Then
                    node.Attributes.GetNamedItem("value").Value = color2
                End If
            End If

        Next
        ' Overwrites the file in place. Every other node and key is written back as it was read.
        doc.Save(fi.FullName)
    End Sub
    Private Sub Sucursal_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Releases the form's resources as soon as it has closed.
        Dispose(True)
    End Sub

    ''' <summary>
    ''' Walks only the direct children of elControl, with no recursion, so controls inside a
    ''' container get neither the Esc handler nor the styling. Controls are matched by the exact
    ''' name of their runtime type, so a derived type with another name is skipped. Font sizes come
    ''' from Principal plus a quarter point, and each color comes from a Principal.CONCOLOR value
    ''' split into red, green and blue by the Funcion helpers.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim funcionColor As New Funcion.Funcion
        ' For example, a TAMANO1 of 8 gives 8.25 points.
        Dim tamano1 As Single = Principal.TAMANO1 + 0.25

        Dim tamano2 As Single = Principal.TAMANO2 + 0.25
        Dim tamano3 As Single = Principal.TAMANO3 + 0.25
        Dim tamano4 As Single = Principal.TAMANO4 + 0.25
        For Each ele As Control In elControl.Controls
            ' Every direct child, styled or not, closes the form on Esc through Salir.
            AddHandler ele.KeyPress, AddressOf Salir
            ' Input-type controls, including the TxtConta account boxes, get size 1 and color 1.
            If ele.GetType.Name = "TextBox" Or ele.GetType.Name = "RadioButton" Or ele.GetType.Name = "TxtConta" _
                Or ele.GetType.Name = "ComboBox" Or ele.GetType.Name = "CheckedListBox" Then
                ele.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ele.ForeColor = System.Drawing.Color.FromArgb(funcionColor.ColorRed(Principal.CONCOLOR1), funcionColor.ColorGreen(Principal.CONCOLOR1), funcionColor.ColorBlue(Principal.CONCOLOR1))
            End If
            ' Labels and GroupBoxes get size 2 and color 2. Children of a GroupBox that do not set
            ' their own font inherit it.
            If ele.GetType.Name = "Label" Or ele.GetType.Name = "GroupBox" Then
                ele.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ele.ForeColor = System.Drawing.Color.FromArgb(funcionColor.ColorRed(Principal.CONCOLOR2), funcionColor.ColorGreen(Principal.CONCOLOR2), funcionColor.ColorBlue(Principal.CONCOLOR2))
            End If
            ' CheckBoxes take the input size but color 4.
            If ele.GetType.Name = "CheckBox" Then
                ele.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ele.ForeColor = System.Drawing.Color.FromArgb(funcionColor.ColorRed(Principal.CONCOLOR4), funcionColor.ColorGreen(Principal.CONCOLOR4), funcionColor.ColorBlue(Principal.CONCOLOR4))
            End If
            ' Buttons get size 3 and color 3.
            If ele.GetType.Name = "Button" Then
                ele.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ele.ForeColor = System.Drawing.Color.FromArgb(funcionColor.ColorRed(Principal.CONCOLOR3), funcionColor.ColorGreen(Principal.CONCOLOR3), funcionColor.ColorBlue(Principal.CONCOLOR3))
            End If
        Next

    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' 27 is the Esc key.
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Sets the captions at load. "&amp;" marks the Alt access key. cmdGrabar's "&amp;Grabar" is
    ''' also the insert-mode marker that Grabar compares exactly, so changing this text changes how
    ''' saving behaves.
    ''' </summary>
    Sub Texto()
        Me.Label1.Text = "Código"
        Me.Label2.Text = "Descripción"
        Me.Label3.Text = "Dirección"
        Me.Label4.Text = "Zona"
        Me.Label5.Text = "Teléfono"
        Me.Label7.Text = "Cta Comision"
        Me.Label11.Text = "Cta Iva"
        Me.Label12.Text = "Cta Iva Renta"
        Me.Label13.Text = "Cta Retencion"
        Me.cmdNuevo.Text = "&Nuevo"
        Me.cmdModificar.Text = "&Modificar"
        Me.cmdGrabar.Text = "&Grabar"
        Me.cmdCancelar.Text = "&Cancelar"
        Me.cmdEliminar.Text = "&Eliminar"
        Me.cmdBuscar.Text = "&Buscar"
        Me.cmdPrimero.Text = "&Primero"
        Me.cmdAnterior.Text = "&Anterior"
        Me.cmdSiguiente.Text = "&Siguiente"
        Me.cmdUltimo.Text = "&Ultimo"
    End Sub
    ''' <summary>
    ''' Empties the edit fields and resets the keys. A Tag of 0 on the zone, city and four account
    ''' boxes means nothing is chosen; Grabar refuses a zero zone and sends the others as they are.
    ''' TextBox1 holds the internal branch code and stays hidden; while it is empty, Eliminar does
    ''' nothing.
    ''' </summary>
    Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox5.Tag = 0
        Me.TextBox6.Text = ""
        Me.Label6.Text = ""
        Me.Label15.Text = ""
        Me.Label8.Text = ""
        Me.Label9.Text = ""
        Me.Label10.Text = ""
        Me.TextBox1.Visible = False
        Me.txtCiudadSet.Text = ""
        Me.txtCiudadSet.Tag = 0
        Me.txtNroContrato.Text = ""
        Me.txtShoppingURL.Text = ""
        Me.txtNroCasa.Text = ""
        ' Each account box is reset and takes TxtConta1's mask, so all four share one account
        ' format.
        Me.TxtConta1.Reset = True
        Me.TxtConta1.Mask = TxtConta1.Mask
        Me.TxtConta2.Reset = True
        Me.TxtConta2.Mask = TxtConta1.Mask
        Me.TxtConta3.Reset = True
        Me.TxtConta3.Mask = TxtConta1.Mask
        Me.TxtConta4.Reset = True
        Me.TxtConta4.Mask = TxtConta1.Mask
        Me.TxtConta1.Reset = True
        Me.TxtConta1.Tag = 0
        Me.TxtConta2.Reset = True
        Me.TxtConta2.Tag = 0
        Me.TxtConta3.Reset = True
        Me.TxtConta3.Tag = 0
        Me.TxtConta4.Reset = True
        Me.TxtConta4.Tag = 0

    End Sub
    ''' <summary>
    ''' Browse state: navigation, new, modify, delete, search and report are on, and save and cancel
    ''' are off. DeshabilitarBotones is its exact inverse. Several key handlers test
    ''' cmdGrabar.Enabled to tell whether the form is editing.
    ''' </summary>
    Sub HabilitarBotones()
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
        Me.cmdReporte.Enabled = True
    End Sub
    Sub DeshabilitarBotones()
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
        Me.cmdReporte.Enabled = False
    End Sub

    ''' <summary>
    ''' "0" means no message. This lets validation helper results be passed straight in. Any other
    ''' text appears in a popup that hides itself.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Fetches the code list only when CargarDatos is True, shows the record at the list's
    ''' position, then clears the flag. When the flag is False it does nothing, so navigation keeps
    ''' using the cached list.
    ''' </summary>
    Sub VerificarDatos()
        If CargarDatos = True Then
            ds.Clear()
            ds = sentSucursal.DsRecorrerCodigo(Principal.EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    ''' <summary>
    ''' Styling runs first and the data is loaded last, after the fields are cleared and the
    ''' captions are set. If Configuraciones throws because the XML file is missing, the buttons are
    ''' not set and no data is loaded.
    ''' </summary>
    Private Sub Sucursal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Call Limpiar()
        Call Texto()
        Call Configuraciones()
        Call HabilitarBotones()
        Call VerificarDatos()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
    End Sub

    Private Sub cmdModificar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModificar.Click
        Modificar()
    End Sub

    Private Sub cmdGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabar.Click
        Call Grabar()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        Cancelar()
    End Sub

    Private Sub cmdEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminar.Click
        Eliminar()
    End Sub

    Private Sub cmdPrimero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrimero.Click
        Primero()
    End Sub

    Private Sub cmdAnterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnterior.Click
        Anterior()
    End Sub

    Private Sub cmdSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSiguiente.Click
        Siguiente()
    End Sub

    Private Sub cmdUltimo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltimo.Click
        Ultimo()
    End Sub

    Private Sub cmdBuscarCodigo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Clears the fields, enters the edit state and sets the caption that makes Grabar insert. The
    ''' empty Catch swallows any error, focus included.
    ''' </summary>
    Sub Nuevo()
        Try
            Limpiar()
            DeshabilitarBotones()
            Me.cmdGrabar.Text = "&Grabar"
            Me.TextBox2.Focus()
        Catch ex As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Sets the caption that makes Grabar update the record whose code is in TextBox1. The branch
    ''' number in TextBox2 is locked during the change. The fields keep the values of the record on
    ''' screen.
    ''' </summary>
    Sub Modificar()
        Try
            Me.cmdGrabar.Text = "&Grabar Mod."
            Me.TextBox2.ReadOnly = True
            Me.TextBox3.Focus()
            DeshabilitarBotones()
        Catch ex As Exception
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Runs two checks first: a non-blank description in TextBox3 and a nonzero zone key in
    ''' TextBox5.Tag. A failure shows a message, focuses the box and jumps to the end, so the form
    ''' stays in the edit state. It then inserts or updates depending on the caption. It sends the
    ''' Text of the plain boxes, the Tag of the zone, city and account boxes, and the user and
    ''' company from Principal.
    ''' </summary>
    Private Sub Grabar()
        If TextBox3.Text.Trim = "" Then
            Mensaje("Debe asignar una descripción a la Sucursal")
            TextBox3.Focus()
            GoTo salir_s
        End If
        If Me.TextBox5.Tag = 0 Then
            Mensaje("No ha asignado una Zona a la Sucursal " & TextBox3.Text.Trim & " ")
            TextBox5.Focus()
            GoTo salir_s
        End If
        If Me.cmdGrabar.Text = "&Grabar" Then
            ' An insert sends TextBox2 as the branch number; the internal code in TextBox1 is not
            ' sent.
            If sentSucursal.Insertar(Me.TextBox2.Text, Me.TextBox3.Text, Me.TextBox4.Text, Me.TextBox5.Tag, Me.TextBox6.Text, Principal.UsuCodigo, Principal.EmpCodigo, Me.TxtConta1.Tag, Me.TxtConta2.Tag, Me.TxtConta3.Tag, Me.TxtConta4.Tag, Me.txtCiudadSet.Tag, Me.txtNroContrato.Text.Trim, Me.txtShoppingURL.Text.Trim, Me.txtNroCasa.Text.Trim) = True Then
                Mensaje("Registro guardado correctamente")
            Else
                Mensaje("El registro no se ha grabado")
            End If

        End If
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            ' An update also sends the internal code from TextBox1 to identify the row.
            If sentSucursal.Modificar(Me.TextBox1.Text, Me.TextBox2.Text, Me.TextBox3.Text, Me.TextBox4.Text, Me.TextBox5.Tag, Me.TextBox6.Text, Principal.UsuCodigo, Principal.EmpCodigo, Me.TxtConta1.Tag, Me.TxtConta2.Tag, Me.TxtConta3.Tag, Me.TxtConta4.Tag, Me.txtCiudadSet.Tag, Me.txtNroContrato.Text.Trim, Me.txtShoppingURL.Text.Trim, Me.txtNroCasa.Text.Trim) = True Then
                Mensaje("Registro Modificado")
            Else
                Mensaje("Registro no se ha modificado")
            End If
        End If
        ' From here on the caption is "&Grabar", so the test at the next If is false. Its Else
        ' branch runs after both inserts and updates, whether or not the save succeeded.
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        End If
        Me.TextBox2.ReadOnly = False
        Call HabilitarBotones()
        Me.cmdNuevo.Focus()
        ' Marks ds stale so VerificarDatos below fetches the list again.
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()
            ' Moves to the last row of the reloaded list and shows it. VerificarDatos has just
            ' shown the row at the list's starting position. For example, with 5 branches Count is
            ' 5, so Position becomes 4.
            Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
            AsignarDataBinds(ds)
        End If
salir_s:
    End Sub
    ''' <summary>
    ''' Returns to the browse state. In modify mode only the caption is reset: the edited values
    ''' stay on screen until the next navigation fetches the list again, because CargarDatos is now
    ''' True. In new mode the fields are cleared, and the list is reloaded and its current record
    ''' shown.
    ''' </summary>
    Sub Cancelar()
        Me.TextBox2.ReadOnly = False
        Call HabilitarBotones()
        Me.cmdNuevo.Focus()
        CargarDatos = True
        If Me.cmdGrabar.Text = "&Grabar Mod." Then
            Me.cmdGrabar.Text = "&Grabar"
        Else
            Call Limpiar()
            Call VerificarDatos()

        End If

    End Sub
    ''' <summary>
    ''' Does nothing when TextBox1 holds no nonzero code; Val of "" is 0. The frmMensaje dialog asks
    ''' for confirmation, and only Yes deletes. On success the list is fetched again and its current
    ''' record shown. On failure the fields stay as they are.
    ''' </summary>
    Sub Eliminar()
        If Val(Me.TextBox1.Text) = 0 Then
            GoTo salir_e
        End If
        Dim sacPopup As New frmMensaje
        sacPopup.lblMensaje.Text = "Esta seguro de eliminar la sucursal " + Me.TextBox3.Text + "?"
        sacPopup.ShowDialog()
        If sacPopup.DialogResult = Windows.Forms.DialogResult.Yes Then
            If sentSucursal.Eliminar(Val(Me.TextBox1.Text)) = True Then
                Call Limpiar()
                CargarDatos = True
                Call VerificarDatos()
                Mensaje("Registro Eliminado")
            Else
                Mensaje("El registro no se ha Eliminado")
            End If
        End If
salir_e:
    End Sub
    ''' <summary>
    ''' VerificarDatos runs first so a list marked stale by a save or delete is fetched before the
    ''' move. The CurrencyManager clamps Position to the range 0 to Count - 1, so Next on the last
    ''' row stays there and only redisplays it.
    ''' </summary>
    Sub Siguiente()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position += 1
        AsignarDataBinds(ds)

    End Sub
    Sub Anterior()
        VerificarDatos()
        ' The same clamp keeps Previous on the first row at position 0.
        Me.BindingContext(ds, "Table").Position -= 1
        AsignarDataBinds(ds)
    End Sub
    Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last row. For example, 3 branches give position 2.
        Me.BindingContext(ds, "Table").Position = Me.BindingContext(ds, "Table").Count - 1
        AsignarDataBinds(ds)

    End Sub
    Sub Primero()
        VerificarDatos()
        Me.BindingContext(ds, "Table").Position = 0
        AsignarDataBinds(ds)
    End Sub
    ''' <summary>
    ''' Opens the generic table search on SUCURSAL. A key of 0 means nothing was chosen. Only the
    ''' detail controls are refilled; the position in ds does not move, so the next Siguiente or
    ''' Anterior continues from the record shown before the search.
    ''' </summary>
    Sub Buscar()
        MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
        If MdBuscador.Campo_clave_tablas = 0 Then
            Exit Sub
        Else
            Me.TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscarCodigo(MdBuscador.Campo_clave_tablas)
        End If

    End Sub
    ''' <summary>
    ''' Removes every binding the two AsignarDataBinds methods add. It must cover the same controls:
    ''' adding a second binding to a property that is already bound throws.
    ''' </summary>
    Private Sub LimpiarDataBinds()
        Me.TextBox1.DataBindings.Clear()
        Me.TextBox2.DataBindings.Clear()
        Me.TextBox3.DataBindings.Clear()
        Me.TextBox4.DataBindings.Clear()
        Me.TextBox5.DataBindings.Clear()
        Me.TextBox6.DataBindings.Clear()
        Me.Label6.DataBindings.Clear()
        Me.txtNroCasa.DataBindings.Clear()
        Me.TxtConta1.DataBindings.Clear()
        Me.Label15.DataBindings.Clear()
        Me.TxtConta2.DataBindings.Clear()
        Me.Label8.DataBindings.Clear()
        Me.TxtConta3.DataBindings.Clear()
        Me.Label9.DataBindings.Clear()
        Me.TxtConta4.DataBindings.Clear()
        Me.Label10.DataBindings.Clear()

        Me.txtCiudadSet.DataBindings.Clear()
        Me.txtNroContrato.DataBindings.Clear()
        Me.txtShoppingURL.DataBindings.Clear()
    End Sub

    ''' <summary>
    ''' Works in two steps. TextBox1 is bound to ds so it takes the code at the current position,
    ''' and that code fetches the detail row into DsMover, to which the other controls are bound.
    ''' The bindings only copy values. LimpiarDataBinds at the end removes them, so the values stay
    ''' in the controls and edits never flow back into the datasets. Grabar reads the controls
    ''' directly.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)
        LimpiarDataBinds()

        Me.TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.CODSUCURSAL"))
        DsMover.Dispose()
        DsMover.Clear()
        ' Val turns the bound code text into a number. For example, "12" gives 12, and an empty
        ' TextBox1 gives 0.
        DsMover = sentSucursal.DsRecorrerDescripcion(Val(Me.TextBox1.Text), Principal.EmpCodigo)
        Me.TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUCURSAL"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUCURSAL"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.DIRECCION"))
        ' For the zone, the Tag gets the internal key CODZONA and the Text gets the visible zone
        ' number. Grabar sends the Tag.
        Me.TextBox5.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODZONA"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMZONA"))
        Me.Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.DESZONA"))
        Me.TextBox6.DataBindings.Add(New Binding("Text", DsMover, "Table.TELEFONO"))
        Me.txtNroCasa.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMEROCASA"))
        Me.TxtConta1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCUENTACOMISION"))
        Me.TxtConta1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CUENTACOMISION"))
        ' Passes the bound account number through SetText, the same call the account searches use
        ' to fill the box.
        Me.TxtConta1.SetText(Me.TxtConta1.Text)
        Me.Label15.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCUENTACOMISION"))
        Me.TxtConta2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCUENTAIVA"))
        Me.TxtConta2.SetText(Me.TxtConta2.Text)
        Me.TxtConta2.DataBindings.Add(New Binding("Tag", DsMover, "Table.CUENTAIVA"))
        Me.Label8.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCUENTAIVA"))
        Me.TxtConta3.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCUENTAIVARENTA"))
        Me.TxtConta3.DataBindings.Add(New Binding("Tag", DsMover, "Table.CUENTAIVARENTA"))
        Me.TxtConta3.SetText(Me.TxtConta3.Text)
        Me.Label9.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCUENTAIVARENTA"))
        Me.TxtConta4.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCUENTARETENCION"))
        Me.TxtConta4.DataBindings.Add(New Binding("Tag", DsMover, "Table.CUENTARETENCION"))
        Me.TxtConta4.SetText(Me.TxtConta4.Text)
        Me.Label10.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCUENTARETENCION"))

        'CIUDAD SET
        Me.txtCiudadSet.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODCIUDADDE"))
        ' The city Tag gets the key CODCIUDADDE and the Text gets the city description, which the
        ' next step extends.
        Me.txtCiudadSet.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCIUDADDE"))


        ' For a nonzero city key, the text becomes "city \ district \ department", with district
        ' and department looked up by that key. For example, city A in district B and department C
        ' shows "A \ B \ C", the same form the '*' search gives.
        If Not (Me.txtCiudadSet.Tag = 0) Then
            Dim desdistrito As String = sentFuncion.Descripcion_Tabla("DESDISTRITO", "CIUDADDE", "CODCIUDADDE", Me.txtCiudadSet.Tag, Principal.EmpCodigo)
            Dim desdepartamento As String = sentFuncion.Descripcion_Tabla("DESDEPARTAMENTO", "CIUDADDE", "CODCIUDADDE", Me.txtCiudadSet.Tag, Principal.EmpCodigo)

            Me.txtCiudadSet.Text = Me.txtCiudadSet.Text & " \ " & desdistrito & " \ " & desdepartamento
        End If
        'Nro de Contrato
        Me.txtNroContrato.DataBindings.Add(New Binding("Text", DsMover, "Table.NROCONTRATO"))
        'Shopping URL
        Me.txtShoppingURL.DataBindings.Add(New Binding("Text", DsMover, "Table.SHOPPINGURL"))

        ' Removing the bindings leaves the copied values in the controls.
        LimpiarDataBinds()
    End Sub
    ''' <summary>
    ''' Does the same as AsignarDataBinds for a code passed in directly by Buscar, rather than the
    ''' code at the position in ds. TextBox1 is not bound here because Buscar has already set it.
    ''' Unlike AsignarDataBinds, a zero city key also empties the city box.
    ''' </summary>
    Private Sub AsignarDataBindsBuscarCodigo(ByVal parametro_busqueda As Long)
        LimpiarDataBinds()
        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentSucursal.DsRecorrerDescripcion(Val(parametro_busqueda), Principal.EmpCodigo)
        Me.TextBox2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMSUCURSAL"))
        Me.TextBox3.DataBindings.Add(New Binding("Text", DsMover, "Table.DESSUCURSAL"))
        Me.TextBox4.DataBindings.Add(New Binding("Text", DsMover, "Table.DIRECCION"))
        Me.TextBox5.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODZONA"))
        Me.TextBox5.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMZONA"))
        Me.Label6.DataBindings.Add(New Binding("Text", DsMover, "Table.DESZONA"))
        Me.TextBox6.DataBindings.Add(New Binding("Text", DsMover, "Table.TELEFONO"))
        Me.txtNroCasa.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMEROCASA"))
        Me.TxtConta1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCUENTACOMISION"))
        Me.TxtConta1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CUENTACOMISION"))
        Me.TxtConta1.SetText(Me.TxtConta1.Text)
        Me.Label15.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCUENTACOMISION"))
        Me.TxtConta2.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCUENTAIVA"))
        Me.TxtConta2.SetText(Me.TxtConta2.Text)
        Me.TxtConta2.DataBindings.Add(New Binding("Tag", DsMover, "Table.CUENTAIVA"))
        Me.Label8.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCUENTAIVA"))
        Me.TxtConta3.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCUENTAIVARENTA"))
        Me.TxtConta3.DataBindings.Add(New Binding("Tag", DsMover, "Table.CUENTAIVARENTA"))
        Me.TxtConta3.SetText(Me.TxtConta3.Text)
        Me.Label9.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCUENTAIVARENTA"))
        Me.TxtConta4.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMCUENTARETENCION"))
        Me.TxtConta4.DataBindings.Add(New Binding("Tag", DsMover, "Table.CUENTARETENCION"))
        Me.TxtConta4.SetText(Me.TxtConta4.Text)
        Me.Label10.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCUENTARETENCION"))
        Me.txtCiudadSet.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODCIUDADDE"))
        Me.txtCiudadSet.DataBindings.Add(New Binding("Text", DsMover, "Table.DESCIUDADDE"))

        If Not (Me.txtCiudadSet.Tag = 0) Then
            Dim desdistrito As String = sentFuncion.Descripcion_Tabla("DESDISTRITO", "CIUDADDE", "CODCIUDADDE", Me.txtCiudadSet.Tag, Principal.EmpCodigo)
            Dim desdepartamento As String = sentFuncion.Descripcion_Tabla("DESDEPARTAMENTO", "CIUDADDE", "CODCIUDADDE", Me.txtCiudadSet.Tag, Principal.EmpCodigo)
            Me.txtCiudadSet.Text = Me.txtCiudadSet.Text & " \ " & desdistrito & " \ " & desdepartamento
        Else
            Me.txtCiudadSet.Tag = 0
            Me.txtCiudadSet.Text = ""
        End If
        LimpiarDataBinds()
    End Sub

    ''' <summary>
    ''' Swallows, through Handled, any character that is not in Principal.StringCadena. Enter moves
    ''' on only if Enter is itself in that string, because that check sits inside the Else.
    ''' TextBox3, TextBox4, txtNroContrato and txtShoppingURL repeat this pattern with a different
    ''' next box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox3.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter as TextBox2; Enter goes to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox4.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter as TextBox2; Enter goes to TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox5.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter, plus '*' (42), which opens a zone search over ZONA joined with CIUDAD,
    ''' DEPARTAMENTO and PAIS. The Principal.*Bus fields pass the key, the description expression,
    ''' the number column and the table list to BuscarCodigo. On OK, the Tag gets the chosen key,
    ''' and the Text and Label6 get the zone number and description looked up by that key. The '*'
    ''' is never typed into the box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox6.Focus()
            End If
            If KeyAscii = 42 Then
                Dim sacBuscarCodigo As New BuscarCodigo
                Dim funcionBuscar As New Funcion.Funcion
                Principal.CodigoBus = "Z.CODZONA"
                Principal.DescripcionBus = "RTRIM(Z.DESZONA)+' / '+RTRIM(P.DESPAIS)+' / '+RTRIM(D.DESDEPARTAMENTO)+' / '+RTRIM(C.DESCIUDAD)"
                Principal.NumCodigoBus = "Z.NUMZONA"
                Principal.NombretablaBus = "ZONA Z, PAIS P, DEPARTAMENTO D, CIUDAD C"
                ' Joins city to department, department to country and zone to city, and restricts
                ' on the zone's company column.
                sacBuscarCodigo.sentencia_where = "C.CODDEPARTAMENTO = D.CODDEPARTAMENTO AND D.CODPAIS = P.CODPAIS AND Z.CODCIUDAD = C.CODCIUDAD AND Z.CODEMPRESA = "
                sacBuscarCodigo.Text = "Zona"
                sacBuscarCodigo.ShowDialog()
                If sacBuscarCodigo.DialogResult = DialogResult.OK Then
                    Dim vReturnValue As parametros
                    vReturnValue = sacBuscarCodigo.ResultadoBusqueda
                    Me.TextBox5.Tag = vReturnValue.CodBuscar
                    Me.TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMZONA", "ZONA", "CODZONA", Me.TextBox5.Tag, Principal.EmpCodigo)
                    Me.Label6.Text = sentFuncion.Descripcion_Tabla("DESZONA", "ZONA", "CODZONA", Me.TextBox5.Tag, Principal.EmpCodigo)
                End If
                sacBuscarCodigo.Dispose()
                e.Handled = True
                ' Skips the final check; e.Handled is already True.
                GoTo salir_kp5
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
salir_kp5:
    End Sub
    ''' <summary>
    ''' Enter goes to txtCiudadSet while editing, that is while save is enabled. In browse mode it
    ''' goes to cmdNuevo and leaves the fields.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                If Me.cmdGrabar.Enabled = True Then
                    Me.txtCiudadSet.Focus()
                Else
                    Me.cmdNuevo.Focus()
                End If
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down move through a ring: TextBox2 to TextBox6, then txtCiudadSet, txtNroContrato,
    ''' txtShoppingURL, and TxtConta1 to TxtConta4. Down from TxtConta4 returns to TextBox2, while
    ''' Up from TextBox2 goes to TextBox6 rather than TxtConta4.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.txtCiudadSet.Focus()
        End Select
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        ' Passes the save button, the number box, the description box and the SUCURSAL column
        ' names to the helper. Any text it returns is shown unless it is "0".
        Mensaje(sentFuncion.crear_validated_codigo(Me.cmdGrabar, Me.TextBox2, Me.TextBox3, "CODSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Principal.EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Passes the zone box, its description label and the ZONA column names to the helper. Any
        ' text it returns is shown unless it is "0".
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(Me.cmdGrabar, Me.TextBox5, Me.Label6, "CODZONA", "ZONA", "DESZONA", "NUMZONA", Principal.EmpCodigo))
    End Sub
    ''' <summary>
    ''' Hides the zone description label while it is empty, so clearing it in Limpiar also hides it.
    ''' </summary>
    Private Sub Label6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.TextChanged
        If Me.Label6.Text = "" Then
            Me.Label6.Visible = False
        Else
            Me.Label6.Visible = True
        End If
    End Sub

    Private Sub cmdReporte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReporte.Click
        InformeSucursal()
    End Sub

    Private Sub TxtConta1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.txtCiudadSet.Focus()
            Case Keys.Down
                Me.TxtConta2.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' This box has no StringCadena filter. Enter goes to TxtConta2. '*' opens the account search
    ''' only while editing, with save enabled, and is swallowed in either state. TxtConta2 to
    ''' TxtConta4 repeat this with Buscar_cuenta1 to Buscar_cuenta3.
    ''' </summary>
    Private Sub TxtConta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtConta2.Focus()

        End If

        If KeyAscii = 42 Then
            If Me.cmdGrabar.Enabled = True Then
                Dim MDr As New DataSet
                Buscar_cuenta()
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Shows the account search limited by the " and asentable = 1" filter for the company in
    ''' Principal. On OK, the Tag gets Val of the chosen key (non-numeric text gives 0), and Cuenta
    ''' and SetText get the account number; Cuenta is the value the Validated handler checks.
    ''' Buscar_cuenta1 to Buscar_cuenta3 are identical but fill TxtConta2 to TxtConta4.
    ''' </summary>
    Sub Buscar_cuenta()
        Dim sacBuscarCuenta As New BuscarCuenta
        Dim funcionCuenta As New Funcion.Funcion
        sacBuscarCuenta.Text = "Buscar Cuenta Contable"
        sacBuscarCuenta.CargarConoSinAsentables("  and asentable = 1")
        sacBuscarCuenta.Cargar_Datos(funcionCuenta.BuscarCuenta(Principal.EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        sacBuscarCuenta.ShowDialog()
        If sacBuscarCuenta.DialogResult = DialogResult.OK Then
            Dim vReturnValue As parametros
            vReturnValue = sacBuscarCuenta.ResultadoBusqueda
            Me.TxtConta1.Tag = Val(vReturnValue.CodBuscarCuenta)
            Me.TxtConta1.Cuenta = vReturnValue.NumBuscarCuenta
            Me.TxtConta1.SetText(vReturnValue.NumBuscarCuenta)
        End If
        sacBuscarCuenta.Dispose()
    End Sub
    ''' <summary>
    ''' Same as Buscar_cuenta but fills TxtConta2.
    ''' </summary>
    Sub Buscar_cuenta1()
        Dim sacBuscarCuenta As New BuscarCuenta
        Dim funcionCuenta As New Funcion.Funcion
        sacBuscarCuenta.Text = "Buscar Cuenta Contable"
        sacBuscarCuenta.CargarConoSinAsentables("  and asentable = 1")
        sacBuscarCuenta.Cargar_Datos(funcionCuenta.BuscarCuenta(Principal.EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        sacBuscarCuenta.ShowDialog()
        If sacBuscarCuenta.DialogResult = DialogResult.OK Then
            Dim vReturnValue As parametros
            vReturnValue = sacBuscarCuenta.ResultadoBusqueda
            Me.TxtConta2.Tag = Val(vReturnValue.CodBuscarCuenta)
            Me.TxtConta2.Cuenta = vReturnValue.NumBuscarCuenta
            Me.TxtConta2.SetText(vReturnValue.NumBuscarCuenta)
        End If
        sacBuscarCuenta.Dispose()
    End Sub
    ''' <summary>
    ''' Same as Buscar_cuenta but fills TxtConta3.
    ''' </summary>
    Sub Buscar_cuenta2()
        Dim sacBuscarCuenta As New BuscarCuenta
        Dim funcionCuenta As New Funcion.Funcion
        sacBuscarCuenta.Text = "Buscar Cuenta Contable"
        sacBuscarCuenta.CargarConoSinAsentables("  and asentable = 1")
        sacBuscarCuenta.Cargar_Datos(funcionCuenta.BuscarCuenta(Principal.EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        sacBuscarCuenta.ShowDialog()
        If sacBuscarCuenta.DialogResult = DialogResult.OK Then
            Dim vReturnValue As parametros
            vReturnValue = sacBuscarCuenta.ResultadoBusqueda
            Me.TxtConta3.Tag = Val(vReturnValue.CodBuscarCuenta)
            Me.TxtConta3.Cuenta = vReturnValue.NumBuscarCuenta
            Me.TxtConta3.SetText(vReturnValue.NumBuscarCuenta)
        End If
        sacBuscarCuenta.Dispose()
    End Sub
    ''' <summary>
    ''' Same as Buscar_cuenta but fills TxtConta4.
    ''' </summary>
    Sub Buscar_cuenta3()
        Dim sacBuscarCuenta As New BuscarCuenta
        Dim funcionCuenta As New Funcion.Funcion
        sacBuscarCuenta.Text = "Buscar Cuenta Contable"
        sacBuscarCuenta.CargarConoSinAsentables("  and asentable = 1")
        sacBuscarCuenta.Cargar_Datos(funcionCuenta.BuscarCuenta(Principal.EmpCodigo, 1, "CODPLANCUENTA", "NUMPLANCUENTA", "DESPLANCUENTA", "SUBCUENTA", "PLANCUENTAS", "CODEMPRESA"))
        sacBuscarCuenta.ShowDialog()
        If sacBuscarCuenta.DialogResult = DialogResult.OK Then
            Dim vReturnValue As parametros
            vReturnValue = sacBuscarCuenta.ResultadoBusqueda
            Me.TxtConta4.Tag = Val(vReturnValue.CodBuscarCuenta)
            Me.TxtConta4.Cuenta = vReturnValue.NumBuscarCuenta
            Me.TxtConta4.SetText(vReturnValue.NumBuscarCuenta)
        End If
        sacBuscarCuenta.Dispose()
    End Sub

    ''' <summary>
    ''' sender is late-bound. A Cuenta of "0" means no account: the description label is cleared and
    ''' the Tag set to 0. Otherwise the number is looked up in PLANCUENTAS, with " and asentable =
    ''' 1" appended to the company value so only postable accounts match, and the Tag gets the found
    ''' key.
    ''' </summary>
    Private Sub TxtConta1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta1.Validated
        If sender.cuenta <> "0" Then
            sender.tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", sender.Cuenta, Principal.EmpCodigo & "  and asentable = 1")
            ' 0 means no matching account: the box is reset to its empty mask and focus goes back
            ' to it.
            If sender.tag = 0 Then
                Mensaje("La cuenta contable no existe, ingrese otra")
                sender.Reset = True
                sender.Mask = sender.Mask
                sender.Focus()
            Else
                ' A second lookup reads ASENTABLE for the found key. A value of 0 shows the "not
                ' imputable" message and returns focus, but the Tag keeps the key. Otherwise the
                ' description goes into Label15.
                If Val(sentFuncion.Validar_Tabla("ASENTABLE", "PLANCUENTAS", "CODPLANCUENTA", sender.Tag, Principal.EmpCodigo)) = 0 Then
                    Mensaje("La cuenta no es imputable, ingrese otra")
                    sender.focus()
                Else
                    Dim dp As String
                    dp = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", sender.tag, Principal.EmpCodigo)
                    Me.Label15.Text = dp
                End If

            End If
        Else
            Me.Label15.Text = ""
            sender.tag = 0
        End If
    End Sub

    Private Sub TxtConta2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtConta1.Focus()
            Case Keys.Down
                Me.TxtConta3.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Same as TxtConta1_KeyPress: Enter goes to TxtConta3 and '*' runs Buscar_cuenta1 while
    ''' editing.
    ''' </summary>
    Private Sub TxtConta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtConta3.Focus()

        End If

        If KeyAscii = 42 Then
            If Me.cmdGrabar.Enabled = True Then
                Dim MDr As New DataSet
                Buscar_cuenta1()
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same checks as TxtConta1_Validated; the description or the clearing goes to Label8.
    ''' </summary>
    Private Sub TxtConta2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta2.Validated
        If sender.cuenta <> "0" Then
            sender.tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", sender.Cuenta, Principal.EmpCodigo & "  and asentable = 1")
            If sender.tag = 0 Then
                Mensaje("La cuenta contable no existe, ingrese otra")
                sender.Reset = True
                sender.Mask = sender.Mask
                sender.Focus()
            Else
                If Val(sentFuncion.Validar_Tabla("ASENTABLE", "PLANCUENTAS", "CODPLANCUENTA", sender.Tag, Principal.EmpCodigo)) = 0 Then
                    Mensaje("La cuenta no es imputable, ingrese otra")
                    sender.focus()
                Else
                    Dim dp1 As String
                    dp1 = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", sender.tag, Principal.EmpCodigo)
                    Me.Label8.Text = dp1
                End If
            End If
        Else
            Me.Label8.Text = ""
            sender.tag = 0
        End If
    End Sub

    Private Sub TxtConta3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtConta2.Focus()
            Case Keys.Down
                Me.TxtConta4.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same as TxtConta1_KeyPress: Enter goes to TxtConta4 and '*' runs Buscar_cuenta2 while
    ''' editing.
    ''' </summary>
    Private Sub TxtConta3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.TxtConta4.Focus()

        End If

        If KeyAscii = 42 Then
            If Me.cmdGrabar.Enabled = True Then
                Dim MDr As New DataSet
                Buscar_cuenta2()
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same checks as TxtConta1_Validated; the description or the clearing goes to Label9.
    ''' </summary>
    Private Sub TxtConta3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta3.Validated
        If sender.cuenta <> "0" Then
            sender.tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", sender.Cuenta, Principal.EmpCodigo & "  and asentable = 1")
            If sender.tag = 0 Then
                Mensaje("La cuenta contable no existe, ingrese otra")
                sender.Reset = True
                sender.Mask = sender.Mask
                sender.Focus()
            Else
                If Val(sentFuncion.Validar_Tabla("ASENTABLE", "PLANCUENTAS", "CODPLANCUENTA", sender.Tag, Principal.EmpCodigo)) = 0 Then
                    Mensaje("La cuenta no es imputable, ingrese otra")
                    sender.focus()
                Else
                    Dim dp2 As String
                    dp2 = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", sender.tag, Principal.EmpCodigo)
                    Me.Label9.Text = dp2

                End If
            End If
        Else
            Me.Label9.Text = ""
            sender.tag = 0
        End If
    End Sub

    Private Sub TxtConta4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtConta4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtConta3.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter here moves to the save button, which ends the account boxes. '*' runs Buscar_cuenta3
    ''' while editing.
    ''' </summary>
    Private Sub TxtConta4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtConta4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.cmdGrabar.Focus()
        End If

        If KeyAscii = 42 Then
            If Me.cmdGrabar.Enabled = True Then
                Dim MDr As New DataSet
                Buscar_cuenta3()
            End If
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same checks as TxtConta1_Validated; the description or the clearing goes to Label10.
    ''' </summary>
    Private Sub TxtConta4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtConta4.Validated
        If sender.cuenta <> "0" Then
            sender.tag = sentFuncion.Validar_Tabla("CODPLANCUENTA", "PLANCUENTAS", "NUMPLANCUENTA", sender.Cuenta, Principal.EmpCodigo & "  and asentable = 1")
            If sender.tag = 0 Then
                Mensaje("La cuenta contable no existe, ingrese otra")
                sender.Reset = True
                sender.Mask = sender.Mask
                sender.Focus()
            Else
                If Val(sentFuncion.Validar_Tabla("ASENTABLE", "PLANCUENTAS", "CODPLANCUENTA", sender.Tag, Principal.EmpCodigo)) = 0 Then
                    Mensaje("La cuenta no es imputable, ingrese otra")
                    sender.focus()
                Else
                    Dim dp3 As String
                    dp3 = sentFuncion.Descripcion_Tabla("DESPLANCUENTA", "PLANCUENTAS", "CODPLANCUENTA", sender.tag, Principal.EmpCodigo)
                    Me.Label10.Text = dp3

                End If
            End If
        Else
            Me.Label10.Text = ""
            sender.tag = 0
        End If
    End Sub

    Private Sub TxtConta1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta1.TextChanged

    End Sub

    Private Sub TxtConta2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta2.TextChanged

    End Sub

    Private Sub TxtConta3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta3.TextChanged

    End Sub

    Private Sub TxtConta4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtConta4.TextChanged

    End Sub

#Region "Cmb Ciudad SET"
    Private Sub txtCiudadSet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCiudadSet.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                txtNroContrato.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same filter as the other plain boxes; Enter goes to txtNroContrato. '*' opens a CIUDADDE
    ''' search that also lists district and department. When a city is chosen, the Tag gets its key
    ''' and the text becomes "city \ district \ department". Typing changes only the Text, never the
    ''' Tag, and Grabar sends the Tag.
    ''' </summary>
    Private Sub txtCiudadSet_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCiudadSet.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtNroContrato.Focus()
            End If

            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("CIUDADDE", "DESCIUDADDE", "CODCIUDADDE", "CODCIUDADDE", "Buscar Ciudad SET", "", "", "", "DESDISTRITO", "Distrito", "DESDEPARTAMENTO", "Departamento", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = 0 Then
                    Me.txtCiudadSet.Tag = MdBuscador.Campo_clave_tablas
                    Dim desdistrito2 As String = sentFuncion.Descripcion_Tabla("DESDISTRITO", "CIUDADDE", "CODCIUDADDE", Me.txtCiudadSet.Tag, Principal.EmpCodigo)
                    Dim desdepartamento As String = sentFuncion.Descripcion_Tabla("DESDEPARTAMENTO", "CIUDADDE", "CODCIUDADDE", Me.txtCiudadSet.Tag, Principal.EmpCodigo)
                    Me.txtCiudadSet.Text = MdBuscador.Campo_descripcion_tablas & " \ " & desdistrito2 & " \ " & desdepartamento
                End If
                ' Setting KeyAscii to 0 makes the check below swallow the '*'.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
#End Region

    Private Sub txtNroContrato_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNroContrato.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtCiudadSet.Focus()
            Case Keys.Down
                txtShoppingURL.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same filter; Enter goes to txtShoppingURL.
    ''' </summary>
    Private Sub txtNroContrato_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNroContrato.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                txtShoppingURL.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtShoppingURL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtShoppingURL.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                txtNroContrato.Focus()
            Case Keys.Down
                TxtConta1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Same filter; Enter goes on to the first account box.
    ''' </summary>
    Private Sub txtShoppingURL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtShoppingURL.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(Principal.StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtConta1.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the branch report from informe.InfSucursal and shows it in a maximized, non-modal
    ''' viewer with the group tree hidden. The form's own state does not change, and each click
    ''' opens a new viewer.
    ''' </summary>
    Public Sub InformeSucursal()
        Ver = New VerInformes
        reporte = New Reportes.infSucursal
        reporte.SetDataSource(informe.InfSucursal)
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace

' Windows form that keeps, per vendor and company, commission bands: a discount-percentage range
' (from, to) with a commission percentage, for price type 1 or 2 picked with the two radio
' buttons. On load it styles the controls, reads window state and gradient colours from
' ElriVo.xml, loads the company's vendor list into ds and binds its current row to TextBox1 and
' Label2; the band grid is then loaded from TextBox1.Tag and tipoprecio. Navigation moves the
' BindingContext position of ds and rebinds, lookups set TextBox1.Tag directly, and the
' CargarDatos flag decides when ds is fetched again. Saving updates an existing band or inserts a
' new one through SentPrecioVenta.PrecioVenta, and closing writes window state and colours back to
' the same XML file. Option Compare Text makes every string comparison with = in the file
' case-insensitive, including the XML key checks and the control type-name checks.
Option Compare Text
Imports Funcion
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Reflection
Imports System.IO

Namespace stock
Partial Public Class VendedorComision
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used by TextBox1_Validated to turn a typed vendor number into its key and description.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Every read and write of vendor lists and commission bands goes through this object.
    ''' </summary>
    Dim sentPrecioVenta As New SentPrecioVenta.PrecioVenta
    Dim ann As New Funcion.Sistema

    ''' <summary>
    ''' When True, the next VerificarDatos call fetches ds again; Cancelar, Buscar and a band
    ''' deletion set it back to True so the next navigation works on fresh data.
    ''' </summary>
    Dim CargarDatos As Boolean = True
    ''' <summary>
    ''' ds holds the company's vendor list, and its current row drives TextBox1.Tag; DsMover holds
    ''' the number and description of the one vendor on screen and is replaced on each rebind.
    ''' </summary>
    Dim ds As New DataSet, DsMover As New DataSet

    ''' <summary>
    ''' Colour names recorded by ColorChanged and written back to ElriVo.xml when the form closes.
    ''' </summary>
    Dim color1 As String
    Dim color2 As String
    Dim da As SqlDataAdapter

    Dim ser As New BD.ABD
    Dim sql As String
    ''' <summary>
    ''' 1 or 2, following RadioButton1 and RadioButton2; it is passed to the grid load, the save and
    ''' the band delete, so each price type keeps its own list of bands.
    ''' </summary>
    Dim tipoprecio As Integer

    Dim cnn As SqlClient.SqlConnection
    Dim canDecimales As Integer

    Dim ultimaLinea As Integer


    Dim dr As SqlDataReader

    ''' <summary>
    ''' Declared As Object, so the Tables calls made on it in MakeDataSet are late-bound and
    ''' resolved only at run time.
    ''' </summary>
    Dim myDataSet As Object = New DataSet("myDataSet")

    ''' <summary>
    ''' Replaced by a fresh empty table in MakeTable after every grid load.
    ''' </summary>
    Dim detVentas As New DataTable("detVentas")
    Dim max As New Funcion.Funcion

    Public Sub Configuraciones()

        Dim aa As Assembly, sPathName As String, CurDir As String, Doc As FileInfo, xmlDoc As New XmlDocument
        ' The settings file is looked up next to the running assembly and not in the current
        ' working directory.
        aa = System.Reflection.Assembly.GetExecutingAssembly()
        sPathName = aa.Location
        CurDir = sPathName
        CurDir = Path.GetDirectoryName(sPathName)
        'Luego le colocamos el nombre al archivo
        Doc = New FileInfo(CurDir & "\ElriVo.xml")
        xmlDoc.Load(Doc.FullName)
        'Almacenamos el nodo que este en el Xml tal para que tenga el mismo nombre ("add" en este caso)
        Dim xmlnode As XmlNode
        ' Reads the add key/value pairs under configuration/Usuario in ElriVo.xml, next to the
        ' executable. A missing file or section makes Load throw. Keys that are absent leave the
        ' designer values in place.
        For Each xmlnode In xmlDoc.Item("configuration").Item("Usuario")
            If xmlnode.Name = "add" Then
                ' A value of "1" opens the form maximized; any other value opens it normal.
                If xmlnode.Attributes.GetNamedItem("key").Value = "Precios" Then
                    If xmlnode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    ' Color.FromName does not throw on an unknown name; it gives a colour with an
                    ' ARGB value of 0.
                    TopLeftColor.Color = Color.FromName(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    BottomRightColor.Color = Color.FromName(xmlnode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub AsignarEventos(ByVal elControl As Control)

        'Creo un objeto de la clase funciones
        Dim fun As Funcion.Funcion = New Funcion.Funcion
        'Creo mis variables donde almacenar el tamaño de los controles.
        Dim n1 As Single = Principal.TAMANO1 + 0.25
        Dim n2 As Single = Principal.TAMANO2 + 0.25
        Dim n3 As Single = Principal.TAMANO3 + 0.25
        Dim n4 As Single = Principal.TAMANO4 + 0.25
        Dim ctrl As Control
        ' Only the direct children of elControl are visited; controls inside a group box or panel
        ' are not styled and get no Esc handler. Matching is by exact class name, which is why
        ' TxtConta and TxtMoneda are listed by name.
        For Each ctrl In elControl.Controls

            ' Each direct child gets Salir, so Esc pressed in any of them closes the form.
            AddHandler ctrl.KeyPress, AddressOf Salir
            If ctrl.GetType.Name = "TextBox" Or ctrl.GetType.Name = "RadioButton" Or ctrl.GetType.Name = "TxtConta" Or ctrl.GetType.Name = "ComboBox" Or ctrl.GetType.Name = "TxtMoneda" Or ctrl.GetType.Name = "DataGrid" Then
                ctrl.Font = New Font("Microsoft Sans Serif", n1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The three results of ColorRed, ColorGreen and ColorBlue for CONCOLOR1 are used
                ' as the RGB parts of the text colour.
                ctrl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR1), fun.ColorGreen(CONCOLOR1), fun.ColorBlue(CONCOLOR1))
            End If
            If ctrl.GetType.Name = "Label" Or ctrl.GetType.Name = "GroupBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", n2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR2), fun.ColorGreen(CONCOLOR2), fun.ColorBlue(CONCOLOR2))
            End If
            If ctrl.GetType.Name = "CheckBox" Then
                ctrl.Font = New Font("Microsoft Sans Serif", n1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR4), fun.ColorGreen(CONCOLOR4), fun.ColorBlue(CONCOLOR4))
            End If
            If ctrl.GetType.Name = "Button" Then
                ctrl.Font = New Font("Microsoft Sans Serif", n3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrl.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR3), fun.ColorGreen(CONCOLOR3), fun.ColorBlue(CONCOLOR3))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Stores the colour names so the Closing handler can save them, and repaints so the gradient
    ''' takes the new colours.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'Refrescamos
        Me.Refresh()
        color1 = TopLeftColor.Color.Name.ToString
        color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' in place of the plain back colour. A zero-sized client area, as when minimized, makes the
    ''' brush constructor throw, and the empty Catch then skips painting.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim myBrush As Drawing.Brush = Nothing
        Try
            myBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, _
            BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            'Utilizando Graphics de "e" rellenamos
            e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
        Catch
        Finally
            ' Runs even when FillRectangle throws, so the GDI+ brush is always released.
            If Not myBrush Is Nothing Then myBrush.Dispose()
        End Try
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' 27 is the Escape key code.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Browse mode: navigation, search, new and delete on, cancel off. DeshabilitarBotones is the
    ''' exact reverse for entry mode.
    ''' </summary>
    Public Sub HabilitarBotones()
        cmdNuevo.Enabled = True
        cmdCancelar.Enabled = False
        cmdEliminar.Enabled = True
        cmdbuscar.Enabled = True
        cmdPrimero.Enabled = True
        cmdAnterior.Enabled = True
        cmdSiguiente.Enabled = True
        cmdUltimo.Enabled = True
    End Sub

    Public Sub DeshabilitarBotones()
        cmdNuevo.Enabled = False
        cmdCancelar.Enabled = True
        cmdEliminar.Enabled = False
        cmdbuscar.Enabled = False
        cmdPrimero.Enabled = False
        cmdAnterior.Enabled = False
        cmdSiguiente.Enabled = False
        cmdUltimo.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears the vendor fields and the three band fields. tipoprecio returns to 1 and the
    ''' commission box to 2 decimals, while the radio buttons keep their state.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        Label2.Text = ""

        tipoprecio = 1
        TxtMoneda3.TxtMonedaDecimales = 2
    End Sub

    ''' <summary>
    ''' Sets fixed captions and tooltips and checks RadioButton1, so the screen starts with the
    ''' radio and tipoprecio both on price type 1.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Código del Vendedor"
        Label2.Text = ""
        Label4.Text = "Tipo de Precio"
        Label5.Text = "Pocentaje Descuento Desde"
        Label6.Text = "Pocentaje Descuento Hasta"
        Label7.Text = "Porcentaje Comisión"
        'botones
        cmdNuevo.Text = "&Nuevo" : cmdCancelar.Text = "&Cancelar" : cmdEliminar.Text = "&Eliminar"
        cmdbuscar.Text = "&Buscar" : cmdPrimero.Text = "&Primero" : cmdAnterior.Text = "&Anterior" : cmdSiguiente.Text = "&Siguiente" : cmdUltimo.Text = "&Ultimo"
        'Toolbar
        Tool.SetToolTip(cmdNuevo, "Crea un registro nuevo")
        Tool.SetToolTip(cmdCancelar, "Cancela la acción actual")
        Tool.SetToolTip(cmdEliminar, "Elimina un registro")
        Tool.SetToolTip(cmdPrimero, "Se ubica en el primer registro")
        Tool.SetToolTip(cmdAnterior, "Se ubica en el registro anterior al actual")
        Tool.SetToolTip(cmdSiguiente, "Se ubica en el siguiente registro al actual")
        Tool.SetToolTip(cmdUltimo, "Se ubica en el último registro")
        Tool.SetToolTip(cmdbuscar, "Busca registros")

        Label4.Visible = True
        Label5.Visible = True
        Label6.Visible = True
        Label7.Visible = True
        TxtMoneda1.Visible = True

        TxtMoneda1.TxtMonedaDecimales = 2
        TxtMoneda2.TxtMonedaDecimales = 2
        TxtMoneda3.TxtMonedaDecimales = 2
        RadioButton1.Checked = True
        tipoprecio = 1
    End Sub

    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        ' "0" means no message, so callers can pass it to show nothing; any other text appears in
        ' WinPopup1, which shows and hides itself.
        If mensaje_desplegar = "0" Then
        Else
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Order matters: controls are styled first, then texts and saved settings, then VerificarDatos
    ''' binds the current vendor into TextBox1.Tag, which CargarGrilla reads to load the bands.
    ''' </summary>
    Private Sub VendedorComision_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        limpiarDetalle()
        texto()
        Configuraciones()
        HabilitarBotones()
        VerificarDatos()
        CargarGrilla()
    End Sub

    Public Sub VerificarDatos()
        ' ds is fetched only when the flag is set. The flag is cleared afterwards, so navigation
        ' keeps its position instead of reloading on every move.
        If CargarDatos = True Then
            ds.Clear()
            ' ds is replaced, not refilled, so the BindingContext entry for the new object starts
            ' at position 0.
            ds = sentPrecioVenta.DsRecorrerCodigoVendedorComision(EmpCodigo)
            AsignarDataBinds(ds)
            CargarDatos = False
        End If
    End Sub

    Private Sub VendedorComision_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Mirror of Configuraciones: it rewrites the same three keys under configuration/Usuario
        ' and saves the file in place.
        Dim aa As Assembly, sPathName As String, CurDir As String, Doc As FileInfo, xmlDoc As New XmlDocument
        aa = System.Reflection.Assembly.GetExecutingAssembly()
        sPathName = aa.Location
        CurDir = sPathName
        CurDir = Path.GetDirectoryName(sPathName)
        'Luego le colocamos el nombre al archivo
        Doc = New FileInfo(CurDir & "\ElriVo.xml")
        xmlDoc.Load(Doc.FullName)


        'Almacenamos el nodo que este en el Xml tal para que tenga el mismo nombre ("add" en este caso)
        Dim xmlnode As XmlNode
        For Each xmlnode In xmlDoc.Item("configuration").Item("Usuario")
            If xmlnode.Name = "add" Then
                If xmlnode.Attributes.GetNamedItem("key").Value = "Precios" Then
                    ' Maximized is saved as "1", the same value Configuraciones turns back into a
                    ' maximized window.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlnode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlnode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "PreciosColor1" Then
                    ' Writes whatever name ColorChanged last recorded for each colour.
                    xmlnode.Attributes.GetNamedItem("value").Value = color1
                End If
                If xmlnode.Attributes.GetNamedItem("key").Value = "PreciosColor2" Then
                    xmlnode.Attributes.GetNamedItem("value").Value = color2
                End If
            End If
        Next
        'Guardamos ambos archivo
        xmlDoc.Save(Doc.FullName)
    End Sub

    Private Sub VendedorComision_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Forces a repaint so the gradient is stretched over the new client rectangle.
        Me.Refresh()
    End Sub

    Private Sub cmdNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuevo.Click
        Nuevo()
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

    Private Sub cmdbuscar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdbuscar.Click
        Buscar()
    End Sub

    ''' <summary>
    ''' Switches to entry mode and clears the fields. Limpiar clears TextBox1.Text but not its Tag,
    ''' so the grid reloaded here still shows the previous vendor's bands until a new code is
    ''' validated.
    ''' </summary>
    Public Sub Nuevo()
        Try
            DeshabilitarBotones()
            Limpiar()
            CargarGrilla()
            TextBox1.Focus()
        Catch ex As Exception
            ' Any failure in the steps above shows the same generic message.
            Mensaje("Ha ocurrido un error grave!!")
        Finally


        End Try
    End Sub

    ''' <summary>
    ''' Returns to browse mode and sets CargarDatos so VerificarDatos fetches ds again and rebinds
    ''' its first row.
    ''' </summary>
    Public Sub Cancelar()
        TextBox1.ReadOnly = False
        HabilitarBotones()
        cmdNuevo.Focus()
        CargarDatos = True
        Limpiar()
        VerificarDatos()
    End Sub

    Public Sub Eliminar()
        ' With no vendor on screen there is nothing to delete, and no dialog is shown.
        If TextBox1.Text.Trim.Length = 0 Then
            Exit Sub
        End If
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Esta seguro de eliminar la comisión de este vendedor " & Label2.Text & "?"
        frm.ShowDialog()
        ' Only a Yes answer deletes; the dialog is disposed below on both paths.
        If frm.DialogResult = DialogResult.Yes Then

            ' The Tag holds the vendor key (CODVENDEDOR), not the typed number; every band of that
            ' vendor for the company is removed.
            Dim ven As Long = CType(TextBox1.Tag, Long)
            Dim res As Boolean = sentPrecioVenta.EliminarTodoVendedorComision(ven, EmpCodigo)

            If res = True Then
                Limpiar()
                Mensaje("El registro se ha eliminado")
                CargarGrilla()
                ' Leaves the band fields cleared, visible and focused, ready for a new entry.
                NuevoVendedorComision()
            Else
                Mensaje("Registro no fue Eliminado")
            End If

        End If
        frm.Dispose()

    End Sub

    Public Sub Primero()
        VerificarDatos()
        ' Position works on the currency manager for table "Table" of ds, the same one the Tag
        ' binding in AsignarDataBinds follows.
        Me.BindingContext.Item(ds, "Table").Position = 0

        '-- Limpio los controles de enlace ya que sino
        AsignarDataBinds(ds)
        ' The grid is reloaded after rebinding because it reads TextBox1.Tag, which now holds the
        ' new row's vendor key.
        CargarGrilla()
    End Sub

    Public Sub Anterior()
        VerificarDatos()

        ' The currency manager keeps the position in range, so at the first row this leaves the
        ' same vendor in place.
        Me.BindingContext.Item(ds, "Table").Position -= 1

        '-- Limpio los controles de enlace ya que sino
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub

    Public Sub Siguiente()
        VerificarDatos()

        Me.BindingContext.Item(ds, "Table").Position += 1

        '-- Limpio los controles de enlace ya que sino
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub

    Public Sub Ultimo()
        VerificarDatos()
        ' Count - 1 is the last index; with 12 vendors the position becomes 11.
        Me.BindingContext.Item(ds, "Table").Position = Me.BindingContext.Item(ds, "Table").Count - 1

        '-- Limpio los controles de enlace ya que sino
        AsignarDataBinds(ds)
        CargarGrilla()
    End Sub

    Public Sub Buscar()


        ' Opens the shared lookup over table VENDEDOR; the chosen key comes back in
        ' MdBuscador.Campo_clave_tablas.
        MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
        'Evalúo que ha devuelto la función de búsqueda.
        If MdBuscador.Campo_clave_tablas <> 0 Then
            TextBox1.Text = MdBuscador.Campo_clave_tablas
            AsignarDataBindsBuscar(MdBuscador.Campo_clave_tablas)
            ' The looked-up vendor is not part of the ds position, so the next navigation fetches
            ' ds again and goes back to the bound list.
            CargarDatos = True

        End If
    End Sub

    ''' <summary>
    ''' Binds the Tag to the key of the current ds row, then uses that key to fetch the vendor's
    ''' number and description into DsMover. The Tag binding must be added first, because the lookup
    ''' reads TextBox1.Tag right after it is added.
    ''' </summary>
    Private Sub AsignarDataBinds(ByVal ds As DataSet)

        'Limpio los controles de enlace para agregarle sus datos
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        TextBox1.DataBindings.Add(New Binding("Tag", ds, "Table.CODVENDEDOR"))
        DsMover.Dispose()
        DsMover.Clear()
        ' Val turns an empty or non-numeric Tag into 0.
        DsMover = sentPrecioVenta.DsRecorrerDescripcionVendedorComision(Val(TextBox1.Tag), EmpCodigo)
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMVENDEDOR"))
        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESVENDEDOR"))
        ' Trims the padding that comes with the bound values, so the fields show plain text.
        TextBox1.Text = TextBox1.Text.Trim
        Label2.Text = Label2.Text.Trim

    End Sub
    ''' <summary>
    ''' Shows a vendor picked through Buscar by its key, without moving the position in ds, and then
    ''' loads that vendor's bands for price type 1.
    ''' </summary>
    Private Sub AsignarDataBindsBuscar(ByVal parametro_busqueda As String)

        'Limpio los controles de enlace para agregarle sus datos
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()

        DsMover.Dispose()
        DsMover.Clear()
        DsMover = sentPrecioVenta.DsRecorrerDescripcionVendedorComision(parametro_busqueda, EmpCodigo)
        ' Adding these bindings pushes the vendor's number, key and description from DsMover into
        ' TextBox1 and Label2; CargarGrilla below reads that key from TextBox1.Tag.
        TextBox1.DataBindings.Add(New Binding("Text", DsMover, "Table.NUMVENDEDOR"))
        TextBox1.DataBindings.Add(New Binding("Tag", DsMover, "Table.CODVENDEDOR"))
        Label2.DataBindings.Add(New Binding("Text", DsMover, "Table.DESVENDEDOR"))


        'Limpio los controles de enlace para agregarle sus datos
        TextBox1.DataBindings.Clear()
        Label2.DataBindings.Clear()
        ' The grid below loads the bands of price type 1.
        tipoprecio = 1
        CargarGrilla()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Characters not in the whitelist are swallowed. The list includes Backspace, Enter and
        ' '*'; InStr with CompareMethod.Text also accepts letters in either case.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strWhitelist As Object
        strWhitelist = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" & "0123456789" & Chr(8) & Chr(13) & "*"

        If InStr(strWhitelist, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            ' Enter moves on to the price type radio.
            If KeyAscii = 13 Then RadioButton1.Focus()
            ' '*' opens the vendor lookup. A pick fills Tag, Text and Label2 directly and bypasses
            ' the bindings, and the '*' itself is swallowed because KeyAscii is set to 0.
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedores", "", "", "", "", "", "", "", "", "", "", "", "", "")
                'Evalúo que ha devuelto la función de búsqueda.
                If MdBuscador.Campo_clave_tablas <> 0 Then
                    TextBox1.Tag = MdBuscador.Campo_clave_tablas
                    TextBox1.Text = MdBuscador.Campo_numero_tablas
                    Label2.Text = MdBuscador.Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        ' Handled only keeps the character out of the text box; other KeyPress handlers on
        ' TextBox1, such as Salir, still run.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' An empty box skips validation, so the Tag keeps its previous key.
        If TextBox1.Text.Trim <> "" Then
            ' The key returned by Validar_Tabla for the typed number is stored as the Tag; 0 is
            ' treated as not found, and focus goes back to the box.
            TextBox1.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text, EmpCodigo, True)
            If TextBox1.Tag = 0 Then
                Mensaje("Código no existe")
                TextBox1.Focus()
            Else
                Label2.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text, EmpCodigo, True)
                CargarGrilla()
            End If

        End If
    End Sub


    ''' <summary>
    ''' Widens the last column so the grid has no blank strip to the right.
    ''' </summary>
    Public Sub CalcularAncho(ByVal data_grid As DataGrid)

        Dim cantidad_columnas As Integer = 0
        Dim espacio_disponible As Integer = 0
        Dim espacio_ocupado As Long = 0
        Dim bas As Integer
        Dim scroll As Integer = 0 'Barra de scroll
        '-- Calcula la cantidad de columnas
        Dim tabla As New DataTable
        tabla = data_grid.DataSource
        ' The scroll value below is always 0, because IIf is given False, so no scroll bar width
        ' is set aside.
        cantidad_columnas = data_grid.VisibleColumnCount

        '-- Ancho con barra de scroll y vacio
        scroll = IIf(False, SystemInformation.VerticalScrollBarWidth, 0)

        '-- Área útil del data grid sin la barra de scroll ni los bordes
        espacio_disponible = data_grid.ClientSize.Width - scroll - 4 '-- Deducido 4 por el borde del data grid
        '-- Calculo el espacio ocupado
        '-- Incluye el ancho de las demás columnas y el encabezado de la fila 
        espacio_ocupado = data_grid.TableStyles.Item("table").RowHeaderWidth
        ' Adds the row header and every visible column except the last. With the DGStyle columns,
        ' a 35-pixel row header and a 600-pixel client width: available 600 - 0 - 4 = 596,
        ' occupied 35 + 80 + 120 + 120 = 355, so the last column is set to 241. When nothing is
        ' free, the widths stay as DGStyle set them.
        For bas = 0 To cantidad_columnas - 2

            '-- Sumo el ancho de la columna
            espacio_ocupado = espacio_ocupado + data_grid.TableStyles.Item("Table").GridColumnStyles(bas).Width

        Next

        '-- si hay espacio libre...
        If espacio_ocupado < espacio_disponible Then
            '-- Se asigna a la última columna el espacio libre
            data_grid.TableStyles.Item("table").GridColumnStyles(cantidad_columnas - 1).Width = espacio_disponible - espacio_ocupado

        End If
    End Sub


    ''' <summary>
    ''' DGStyle installs a new style on each load. Its MappingName "Table" matches the name of the
    ''' table given as DataSource, which is what applies the four columns and their headers.
    ''' </summary>
    Private Sub CargarGrilla()
        DGStyle()

        ' Loads the bands of the vendor in TextBox1.Tag for the current tipoprecio.
        dGdetalle.DataSource = sentPrecioVenta.CargarVendedorComision(Me.TextBox1.Tag, 5, EmpCodigo, tipoprecio).Tables.Item("Table")
        CalcularAncho(dGdetalle)
        ' detVentas is left as a fresh, empty five-column table after each load.
        MakeTable()
    End Sub

    Public Sub Grilla()
        ' Hiding the grid shows the entry captions again; showing it reloads the bands, so a shown
        ' grid is never out of date.
        If dGdetalle.Visible = True Then
            dGdetalle.Visible = False
            TxtMoneda1.Visible = True
            Label4.Visible = True
            Label5.Visible = True
            Label6.Visible = True
            Label7.Visible = True
        Else
            dGdetalle.Visible = True
            CargarGrilla()
        End If
    End Sub

    ''' <summary>
    ''' Builds four read-only columns, 80 + 120 + 120 + 100 = 420 pixels before CalcularAncho widens
    ''' the last one. Edits go through the TxtMoneda boxes and the save button instead of the grid.
    ''' </summary>
    Private Sub DGStyle()

        'Create a new DataGridTableStyle
        Dim style As New DataGridTableStyle
        style.MappingName = "Table"
        style.AlternatingBackColor = Color.LightGray


        Dim WithColumn As New DataGridTextBoxColumn

        WithColumn.MappingName = "TIPOPRECIO"
        WithColumn.HeaderText = "Tipo Precio"
        WithColumn.Width = 80
        style.GridColumnStyles.Add(WithColumn)


        WithColumn = New DataGridTextBoxColumn

        WithColumn.MappingName = "PORCENDESCUENTODESDE"
        WithColumn.HeaderText = "Porcentaje Descuento Desde"
        WithColumn.Width = 120
        style.GridColumnStyles.Add(WithColumn)

        WithColumn = New DataGridTextBoxColumn

        WithColumn.MappingName = "PORCENDESCUENTOHASTA"
        WithColumn.HeaderText = "Porcentaje Descuento Hasta"
        WithColumn.Width = 120
        style.GridColumnStyles.Add(WithColumn)
        WithColumn = New DataGridTextBoxColumn

        WithColumn.MappingName = "PORCENCOMISION"
        WithColumn.HeaderText = "Porcentaje Comisión"
        WithColumn.Width = 100
        style.GridColumnStyles.Add(WithColumn)


        style.SelectionBackColor = Color.PaleGreen


        ' Clearing first keeps a single style; the collection does not accept two styles with the
        ' same MappingName.
        dGdetalle.TableStyles.Clear()
        dGdetalle.TableStyles.Add(style)
        dGdetalle.ReadOnly = True

    End Sub

    Private Sub dGdetalle_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGdetalle.MouseUp
        Dim gridd As DataGrid
        Dim info As DataGrid.HitTestInfo

        Try
            gridd = CType(sender, DataGrid)
            info = gridd.HitTest(e.X, e.Y)
            ' Copies grid columns 1 to 3 (from, to, commission) of the clicked row into the entry
            ' boxes; column 0 is the price type. Any exception from a click outside a data row is
            ' swallowed, and the boxes keep their values.
            TxtMoneda1.Text = Me.dGdetalle.Item(info.Row, 1)
            TxtMoneda2.Text = Me.dGdetalle.Item(info.Row, 2)
            TxtMoneda3.Text = Me.dGdetalle.Item(info.Row, 3)
            dGdetalle.Select(info.Row)
            ' Turns on cmdSiguiente even in entry mode, where DeshabilitarBotones had turned it
            ' off.
            cmdSiguiente.Enabled = True
        Catch

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Same character filter as TextBox1_KeyPress; '*' opens a lookup over TIPOCLIENTE and is
    ''' swallowed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strWhitelist As Object
        strWhitelist = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" & "0123456789" & Chr(8) & Chr(13) & "*"

        If InStr(strWhitelist, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Tipo de cliente", "", "", "", "", "", "", "", "", "", "", "", "", "")
                'Evalúo que ha devuelto la función de búsqueda.
                If MdBuscador.Campo_clave_tablas <> 0 Then
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter again; '*' opens a lookup over MONEDA.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strWhitelist As Object
        strWhitelist = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" & "0123456789" & Chr(8) & Chr(13) & "*"

        If InStr(strWhitelist, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
                'Evalúo que ha devuelto la función de búsqueda.
                If MdBuscador.Campo_clave_tablas <> 0 Then
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter; Enter moves to TxtMoneda1, and '*' opens a lookup over PRECIOPRIORIDAD.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        Dim strWhitelist As Object
        strWhitelist = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@" & "0123456789" & Chr(8) & Chr(13) & "*"

        If InStr(strWhitelist, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla_Ultimo("PRECIOPRIORIDAD", "DESPRIORIDAD", "CODPRIORIDAD", "NUMPRIORIDAD", "Prioridad", "", "", "", "", "", "", "", "", "", "", "", "", "")
                'Evalúo que ha devuelto la función de búsqueda.
                If MdBuscador.Campo_clave_tablas <> 0 Then
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up arrow returns focus to the vendor code box.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down

        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down

        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Up and Down arrows walk the entry fields: Up goes to the second radio, Down to the "to" box.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                RadioButton2.Focus()
            Case Keys.Down
                TxtMoneda2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Clears and shows the three band fields and focuses the first one. Vendor and tipoprecio are
    ''' kept, so the next save adds a band to the same vendor and price type.
    ''' </summary>
    Public Sub NuevoVendedorComision()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
        Label4.Visible = True
        Label5.Visible = True
        Label6.Visible = True
        Label7.Visible = True
        TxtMoneda1.Visible = True
        TxtMoneda2.Visible = True
        TxtMoneda3.Visible = True
        TxtMoneda1.Focus()
    End Sub

    Private Sub cmdGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrilla.Click
        Grilla()
    End Sub

    Private Sub cmdNuevoCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNuevoCoti.Click
        NuevoVendedorComision()
    End Sub

    Private Sub cmdGrabarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarCoti.Click
        GrabarVendedorComision()
    End Sub
    ''' <summary>
    ''' Checks from, to and commission in that order; the first empty one is reported and focused,
    ''' and nothing is saved.
    ''' </summary>
    Public Sub GrabarVendedorComision()
        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("No se ha cargado un Porcentaje Descuento Desde")
            TxtMoneda1.Focus()
        ElseIf TxtMoneda2.Text.Trim = "" Then
            Mensaje("No se ha cargado un Porcentaje Descuento Hasta")
            TxtMoneda2.Focus()
        Else
            If TxtMoneda3.Text.Trim = "" Then
                Mensaje("No se ha cargado un Porcentaje Comisión")
                TxtMoneda3.Focus()
            Else
                ' The price type is taken from the checked radio, since Limpiar may have reset
                ' tipoprecio to 1 while retail is still checked.
                If RadioButton1.Checked Then tipoprecio = 1
                If RadioButton2.Checked Then tipoprecio = 2

                ' An existing band for this vendor key, price type and these three TxtMonedaBase
                ' values is updated; otherwise a new one is inserted.
                If sentPrecioVenta.ExisteDetalleComision(Me.TextBox1.Tag, EmpCodigo, tipoprecio, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda3.TxtMonedaBase) Then
                    If sentPrecioVenta.ModificarVendedorComision(EmpCodigo, Me.TextBox1.Tag, tipoprecio, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda3.TxtMonedaBase) Then
                        Mensaje("Se ha modificado correctamente el Precio")
                        CargarGrilla()
                        ' Nuevo switches to entry mode and clears the fields, and HabilitarBotones
                        ' switches straight back, so the net result is cleared fields, a reloaded
                        ' grid and browse mode.
                        Nuevo()
                        HabilitarBotones()
                    Else
                        Mensaje("Ha ocurrido un error al tratar de modificar Precio")
                    End If
                Else
                    If sentPrecioVenta.InsertarVendedorComision(1, Me.TextBox1.Tag, tipoprecio, Me.TxtMoneda1.TxtMonedaBase, Me.TxtMoneda2.TxtMonedaBase, Me.TxtMoneda3.TxtMonedaBase, UsuCodigo, EmpCodigo) = True Then
                        Mensaje("Se ha guardado correctamente la comisión")
                        CargarGrilla()
                        Nuevo()
                        HabilitarBotones()
                    Else
                        Mensaje("Ha ocurrido un error al tratar de guardar la comisión")
                    End If
                    ' Runs after the insert whether or not it succeeded; the update branch never
                    ' reaches this line.
                    Limpiar()
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Validated

    End Sub

    Private Sub RadioButton1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Validated

    End Sub

    ''' <summary>
    ''' The confirmation is asked before checking that a band was picked from the grid.
    ''' </summary>
    Private Sub cmdEliminarCoti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEliminarCoti.Click
        Dim frm As New frmMensaje
        frm.lblMensaje.Text = "Desea eliminar esta comisión?"
        frm.ShowDialog()
        If frm.DialogResult = DialogResult.Yes Then
            If TxtMoneda1.Text = "" Then
                Mensaje("No ha seleccionado una comisión a eliminar")
                frm.Dispose()
                Exit Sub
            End If
            ' The band is found by vendor key, tipoprecio and the raw text of the from and to
            ' boxes, as the grid click filled them.
            If sentPrecioVenta.EliminarVendedorComision(Me.TextBox1.Tag, tipoprecio, TxtMoneda1.Text, TxtMoneda2.Text, EmpCodigo) = True Then
                ' The position is saved before ds is fetched again and restored afterwards, so the
                ' same vendor stays on screen; a saved position of 3 puts the reloaded list back
                ' at index 3.
                Dim pos As Integer = Me.BindingContext.Item(ds, "Table").Position
                Limpiar()
                CargarDatos = True
                VerificarDatos()
                Me.BindingContext.Item(ds, "Table").Position = pos
                AsignarDataBinds(ds)
                Mensaje("Registro Eliminado")
                CargarGrilla()
            Else
                Mensaje("Ha ocurrido un problema al eliminar el registro")
            End If
        End If
        frm.Dispose()
    End Sub

    Private Sub TxtMoneda1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub

    Private Sub TxtMoneda2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda2.TextChanged

    End Sub

    Private Sub TxtMoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select


    End Sub

    Private Sub TxtMoneda3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.TextChanged

    End Sub

    Private Sub TxtMoneda3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
            Case Keys.Down
                ' Down from the commission box goes to the save button, the end of the entry
                ' chain.
                cmdGrabarCoti.Focus()
        End Select

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged


    End Sub

    Private Sub RadioButton1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RadioButton1.KeyPress

    End Sub

    ''' <summary>
    ''' Up goes back to the vendor code, Down into the band fields.
    ''' </summary>
    Private Sub RadioButton1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub RadioButton2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioButton2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                RadioButton1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub


    ''' <summary>
    ''' Builds five string columns on a new table named "Table"; the instance in detVentas is
    ''' replaced on every call.
    ''' </summary>
    Private Sub MakeTable()

        detVentas = New DataTable("Table")

        Dim col As DataColumn

        col = New DataColumn("Vendedor", GetType(String))
        Dim col2 As DataColumn
        Dim col3 As DataColumn
        Dim col4 As DataColumn

        col2 = New DataColumn("Tipo Precio", GetType(String))
        col3 = New DataColumn("Porcentaje Descuento Desde", GetType(String))
        col4 = New DataColumn("Porcentaje Descuento Hasta", GetType(String))
        Dim col5 As DataColumn
        col5 = New DataColumn("Porcentaje Comisión", GetType(String))
        detVentas.Columns.Add(col)
        detVentas.Columns.Add(col2)
        detVentas.Columns.Add(col3)
        detVentas.Columns.Add(col4)
        detVentas.Columns.Add(col5)

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

    End Sub

    Public Sub limpiarDetalle()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TxtMoneda3.Text = ""
    End Sub

    Private Sub MakeDataSet()
        ' The three boxes are converted to Decimal first, so an empty or non-numeric entry throws
        ' before any row is added.
        Dim variable1 As Decimal = CType(TxtMoneda1.Text, Decimal)
        Dim variable2 As Decimal = CType(TxtMoneda2.Text, Decimal)
        Dim variable3 As Decimal = CType(TxtMoneda3.Text, Decimal)

        'Comprobar que existe la tabla
        If myDataSet.Tables.Contains("detVentas") = False Then
            myDataSet.Tables.Add(detVentas)
        End If

        'crear los DataRows
        Dim dr As DataRow
        Dim i As Integer

        ' The line number is one past the current row count: with 2 rows, i is 3 and the new row
        ' sits at index 2, which the writes below reach through i - 1.
        i = detVentas.Rows.Count + 1

        dr = detVentas.NewRow()
        dr("Lin") = i


        detVentas.Rows.Add(dr)

        detVentas.Rows(i - 1)("porcendesde") = TxtMoneda1.Text
        detVentas.Rows(i - 1)("porcenhasta") = TxtMoneda2.Text
        detVentas.Rows(i - 1)("porcencomision") = TxtMoneda3.Text


        ultimaLinea = 0
    End Sub


    Private Sub TxtMoneda3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda3.Validated

    End Sub

    Private Sub dGdetalle_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dGdetalle.Navigate

    End Sub

    ''' <summary>
    ''' Acts only when the radio ends up checked; it switches the grid to price type 2.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If RadioButton2.Checked Then
            tipoprecio = 2
            CargarGrilla()
        End If
    End Sub

    ''' <summary>
    ''' Same as above for price type 1.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        If RadioButton1.Checked Then
            tipoprecio = 1
            CargarGrilla()
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Enter in the commission box reloads the grid for the current vendor and type.
        If KeyAscii = 13 Then
            CargarGrilla()
        End If
        ' Asc gives 0 only for the NUL character, so no other key is swallowed here.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

    End Sub
End Class
End Namespace

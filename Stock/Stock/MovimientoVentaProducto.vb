' Gathers the criteria for a sales-movement report by product and opens the finished report in a
' maximized viewer. The criteria are ranges for branch, product, client, seller, date, line,
' family and driver, plus a currency with its rate, a price type and a payment mode. Each code box
' filters keystrokes through StringCadena, opens a lookup on '*' that fills the box's Tag, Text
' and description label, and moves focus on Enter or the arrow keys; its Validated handler then
' refreshes the description and passes the result to Mensaje. Mostrar runs Validaciones, then
' ArmarCondicion, which fills the shared condiciones field, then MovimientoVenta, which reads that
' field together with canDecimales set by DecimalMoneda. On load, Limpiar sets the defaults,
' including today's dates and the default currency and rate, before Configuraciones applies the
' saved window state and gradient colours that _Closing writes back to ElriVo.xml.
Option Explicit On
Imports System.Data.SqlClient
Namespace Stock
Partial Public Class MovimientoVentaProducto
    ''' <summary>
    ''' SQL fragment built by ArmarCondicion on each Mostrar click and read by MovimientoVenta;
    ''' ArmarCondicion empties it first, so no criteria from an earlier click carry over.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal count handed to the report: 0 when the chosen currency's DECIMALES column reads "0",
    ''' otherwise CANDECIMALESIMPORTE; it stays 0 until DecimalMoneda first runs.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Used only by Limpiar, for the branch number and description; every other lookup in this form
    ''' goes through funcion instead.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Colour names last applied to the gradient; Configuraciones and ColorChanged write them, and
    ''' _Closing saves them under the form's Color1 and Color2 keys.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Only builds the controls; defaults, captions and saved settings are applied later, in _Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Both colour pickers share this handler, so a change to either one repaints the gradient and
    ''' records both names again for _Closing to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient, from TopLeftColor in the upper-left
    ''' corner to BottomRightColor in the lower-right, in place of the plain background.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim oBrush As System.Drawing.Brush = Nothing
        ' The empty Catch lets a failed brush skip the paint instead of raising, for example one
        ' built on a zero-width or zero-height client area. Finally disposes whatever brush was
        ' created.
        Try
            oBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(oBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not (oBrush Is Nothing) Then oBrush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over the current client size, so a resize forces a full repaint
    ''' rather than painting only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario,
    ''' only "add" elements are used: the one keyed by the form Name (window state, "1" means
    ''' maximized), and those keyed Name &amp; "Color1" and Name &amp; "Color2". A missing file or a
    ''' missing Usuario element makes this throw, and nothing here catches it.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Asam As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly        ' Obtiene los datos del Assembly en ejecucíon.
        Dim Ruta As String = Asam.Location                                                             ' Obtiene el archivo "digamos principal"
        Dim mPath As String = Ruta                                                                          ' Obtiene el path donde esta el "principal" ejecutandose
        ' Only the folder is kept, so the XML file must sit beside the executing assembly,
        ' whatever the working directory is.
        mPath = System.IO.Path.GetDirectoryName(Ruta)

        ' Define el archivo de configuración
        Dim ConfigFile As New System.IO.FileInfo(mPath + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        ' Load reads and parses the whole file, so a malformed file throws here before any setting
        ' is applied.
        doc.Load(ConfigFile.FullName)

        ' Configura el formulario con lo que hay en el archivo con la clave igual al nombre del formulario
        Dim node As System.Xml.XmlNode
        ' Nodes are visited in file order; if a key occurs twice, the later entry wins, because
        ' each match overwrites what the previous one set.
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                ' Keys are compared by exact string equality with the form's Name, so entries for
                ' other forms in the same Usuario section are passed over. Every add element must
                ' carry key and value attributes, or .Value on Nothing throws.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then                ' El primero es el tamaño de la pantalla
                    ' Any value other than "1", including "0" or an empty string, gives the Normal
                    ' window state.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color.FromName reads back the names that Color.Name produced on the last
                    ' close; an unrecognised name yields a colour whose ARGB value is zero.
                    TopLeftColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
        ' Recorded after the loop, so that _Closing writes back the colours actually applied, even
        ' when the file had no colour keys for this form.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Writes the same keys back and saves the file on every close. Keys absent from the file are
    ''' not added. Color1 and Color2 hold the colours set by Configuraciones or last recorded by
    ''' ColorChanged.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' The path is rebuilt exactly as in Configuraciones, so loading and saving use the same
        ' ElriVo.xml.
        Dim Asam As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly        ' Obtiene los datos del Assembly en ejecucíon.
        Dim Ruta As String = Asam.Location                                                             ' Obtiene el archivo "digamos principal"
        Dim mPath As String = Ruta                                                                          ' Obtiene el path donde esta el "principal" ejecutandose
        mPath = System.IO.Path.GetDirectoryName(Ruta)

        ' Define el archivo de configuración
        Dim ConfigFile As New System.IO.FileInfo(mPath + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        doc.Load(ConfigFile.FullName)

        ' Configura el formulario con lo que hay en el archivo con la clave igual al nombre del formulario
        Dim node As System.Xml.XmlNode
        For Each node In doc("configuration")("Usuario")
            If node.Name = "add" Then
                ' Only the maximized state is kept: a minimized or normal form is saved as "0",
                ' and Configuraciones reopens either one as Normal.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then                ' El primero es el tamaño de la pantalla
                    If WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The colour strings come from Color.Name, the form that Color.FromName reads
                    ' back on the next load.
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The file is saved even when no key matched. Any load or save failure propagates out of
        ' this Closing handler.
        doc.Save(ConfigFile.FullName)

    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by Texto rather than by a Handles clause. Character 27 is
    ''' Escape; it closes the form, which also runs _Closing and saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every criterion to its starting state; it runs on load and from the Limpiar button.
    ''' The string "NULL" in Principal.SucCodigoPertenece means no fixed branch, so both branch
    ''' boxes are emptied. Any other value fills both boxes with that one branch and locks them.
    ''' </summary>
    Public Sub Limpiar()
        ' The test is against the text "NULL", not against Nothing. This branch leaves ReadOnly as
        ' it is.
        If Principal.SucCodigoPertenece = "NULL" Then
            txtNumSucursalDesde.Text = ""
            txtNumSucursalHasta.Text = ""
            txtNumSucursalDesde.Focus()
            lblDescripSucursalDesde.Text = ""
            lblDescripSucursalHasta.Text = ""
        Else
            ' The branch number is fetched by code, then the description by that number, and the
            ' Tag keeps the code. Hasta copies Desde so the range covers exactly one branch;
            ' number 3, for instance, gives >= '3' and <= '3' in ArmarCondicion.
            txtNumSucursalDesde.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Principal.SucCodigoPertenece, Principal.EmpCodigo)
            txtNumSucursalDesde.Tag = Principal.SucCodigoPertenece
            txtNumSucursalHasta.Text = txtNumSucursalDesde.Text
            txtNumSucursalHasta.Tag = txtNumSucursalDesde.Tag
            lblDescripSucursalDesde.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, Principal.EmpCodigo)
            lblDescripSucursalHasta.Text = lblDescripSucursalDesde.Text
            ' Locked boxes also block the '*' lookup, because both branch KeyPress handlers test
            ' ReadOnly before calling Buscar_Tabla.
            txtNumSucursalDesde.ReadOnly = True
            txtNumSucursalHasta.ReadOnly = True
            ' Focus skips the locked branch boxes and starts at the first product box.
            TextBox7.Focus()
        End If

        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        ' The date boxes are emptied and reset here, then set to today further down, so both end
        ' up holding the current date.
        Fecha1.Text = ""
        Fecha2.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""

        Label21.Text = ""
        Label33.Text = ""
        Label5.Text = ""
        Label7.Text = ""
        Label15.Text = ""
        Label14.Text = ""
        Label26.Text = ""
        Label27.Text = ""

        Fecha1.ResetText()
        Fecha2.ResetText()

        ' Line and family boxes are cleared like the others, but TextBox11, TextBox12 and the
        ' other code boxes were already emptied above.
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""

        Label20.Text = ""
        Label22.Text = ""
        Label23.Text = ""
        Label24.Text = ""

        ' Fecha2 must hold today's date before MonedaPredeterminada runs, because MonedaCotizacion
        ' looks up the rate for Fecha2.FechaCadena.
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        ' Starts the shared lookup key at zero, the value every '*' handler treats as no
        ' selection.
        MdBuscador.Campo_clave_tablas = 0
        Call MonedaPredeterminada()
        ' The third button of each radio group adds no TIPOPRECIO or MODALIDADPAGO filter in
        ' ArmarCondicion, and passes code 3 for both in MovimientoVenta.
        FlatRadioButton3.Checked = True
        FlatRadioButton6.Checked = True
    End Sub

    ''' <summary>
    ''' Sets the captions, button texts and tooltips, and wires Escape to Salir. In this code it is
    ''' called only from _Load; each further call would attach Salir to KeyPress once more.
    ''' </summary>
    Public Sub Texto()

        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"

        Label4.Text = "Desde Producto"
        Label10.Text = "Hasta Producto"

        Label3.Text = "Desde Cliente"
        Label2.Text = "Hasta Cliente"

        Label13.Text = "Desde Vendedor"
        Label9.Text = "Hasta Vendedor"

        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"

        Label38.Text = "Moneda"
        Label39.Text = "Cotización"

        Label16.Text = "Desde Linea"
        Label17.Text = "Hasta Linea"

        Label18.Text = "Desde Familia"
        Label19.Text = "Hasta Familia"

        Label25.Text = "Desde Chofer/R"
        Label28.Text = "Hasta Chofer/R"

        ' The ampersand makes M and L the access keys of the two buttons.
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

        ' Salir is hooked here at run time, so closing on Escape depends on Texto having run.
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Order matters: Limpiar fills the defaults, including the currency and rate, before Texto
    ''' sets the captions. Configuraciones runs last, so the saved window state and colours override
    ''' the designer values.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Principal.AsignarEventos(Me)
        Call Limpiar()
        Call Texto()
        Call Configuraciones()
        ' Set last, this puts focus on the first branch box even when Limpiar has moved it to
        ' TextBox7 for a fixed branch.
        txtNumSucursalDesde.Focus()
    End Sub

    'Codigo del Desde
    Private Sub txtNumSucursalDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress
        ' Each key is checked against StringCadena first, and a character not found there becomes
        ' 0 and is swallowed at the end. Enter and '*' get through only if StringCadena contains
        ' them, so the focus move and the lookup below both depend on its contents.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            ' Keys.Enter equals 13, the carriage-return character that Enter produces in KeyPress,
            ' so comparing the character code works.
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                txtNumSucursalHasta.Focus()
            End If
        End If

        ' 42 is the asterisk. The lookup runs only while the box is editable, and Limpiar makes it
        ' read-only when the user's branch is fixed.
        If KeyAscii = 42 And txtNumSucursalDesde.ReadOnly = False Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A zero key means the lookup ended without a choice, so the box keeps its previous
            ' Tag, Text and description.
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                txtNumSucursalDesde.Tag = Campo_clave_tablas
                txtNumSucursalDesde.Text = Campo_numero_tablas
                lblDescripSucursalDesde.Text = Campo_descripcion_tablas
            End If
            ' Zeroed in every case, so the asterisk itself never lands in the box.
            KeyAscii = 0
        End If


        ' Handled suppresses both the filtered characters and the asterisk; every other accepted
        ' key, Enter included, reaches the box as usual.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    'Codigo del Hasta
    Private Sub txtNumSucursalHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalHasta.KeyPress
        ' Same rules as the branch Desde box; Enter moves on to the first product box.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox7.Focus()
            End If
        End If

        ' Also guarded by ReadOnly, so a fixed branch cannot be widened through the lookup.
        If KeyAscii = 42 And txtNumSucursalHasta.ReadOnly = False Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                txtNumSucursalHasta.Tag = Campo_clave_tablas
                txtNumSucursalHasta.Text = Campo_numero_tablas
                lblDescripSucursalHasta.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    'Codigo del Desde
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        ' Product Desde: Tag receives the product key from the lookup, while Text receives
        ' CODIGOBARRA, the column ArmarCondicion filters on.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox8.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' Besides the description, the lookup lists CODIGOORIGINAL and the entry date, which
            ' SQL Server style 103 formats as dd/mm/yyyy. Product boxes have no ReadOnly guard.
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label21.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    'Codigo del Hasta
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        ' Product Hasta uses the same lookup as TextBox7; Enter continues to the client Desde box.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox3.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label33.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Client Desde: Text receives NUMCLIENTE, the column ArmarCondicion filters on, and Label7 the
    ''' description; Enter moves to the client Hasta box.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox4.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' The client lookup offers the name, NUMCEDULA, RUC and entry date as extra columns.
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Client Hasta; Enter goes on to the seller Desde box.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox5.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Seller Desde; Enter moves to the seller Hasta box.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox6.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' The table is aliased V so the extra column can fetch the seller's user name from
            ' USUARIO; ISNULL turns a seller with no matching user into an empty string.
            Call Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Seller Hasta uses the same lookup; Enter moves into the date range at Fecha1.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                Fecha1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Unlike the code boxes, no StringCadena filter applies and Handled is never set, so every
    ''' key, '*' included, still reaches the date control; '*' also shows the control's current
    ''' Mensaje.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Dim mensajeFecha As String = Fecha1.Mensaje
            Call Mensaje(mensajeFecha, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Enter leaves the date range for the currency box, textbox19.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            textbox19.Focus()
        End If
        If KeyAscii = 42 Then
            Dim mensajeFecha As String = Fecha2.Mensaje
            Call Mensaje(mensajeFecha, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Currency box: the lookup stores CODMONEDA in Tag, which MonedaCotizacion, DecimalMoneda and
    ''' the report all read, and NUMMONEDA in Text.
    ''' </summary>
    Private Sub TEXTBOX19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TxtMoneda1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' Picking a currency here does not refresh the rate; that happens in
            ' TEXTBOX19_Validated once focus leaves the box.
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                textbox19.Tag = Campo_clave_tablas
                textbox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rate box: only the StringCadena filter and Enter navigation apply, with no lookup, so the
    ''' rate is typed in or filled by MonedaCotizacion.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox1.Focus()
            End If
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down follow the same field order as Enter. Up from the first branch box wraps to
    ''' TextBox12, the last driver box. Handled stops the arrow from also acting inside the box.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalDesde.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox12.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                txtNumSucursalHasta.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down continues into the product range, skipping nothing even when the branch boxes are
    ''' locked.
    ''' </summary>
    Private Sub txtNumSucursalHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalHasta.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                txtNumSucursalDesde.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                txtNumSucursalHasta.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox7.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down

                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Client boxes sit between the product and seller ranges in the arrow-key order.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox8.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down

                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox3.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox4.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down

                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the seller range for the first date box.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox5.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                Fecha1.Focus()
                e.Handled = True

        End Select
    End Sub

    ''' <summary>
    ''' Handled keeps the date control from using the arrows itself, so Up and Down always move
    ''' between fields here.
    ''' </summary>
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox6.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha1.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                textbox19.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' The currency box sits between Fecha2 and the rate box in the arrow-key order.
    ''' </summary>
    Private Sub TEXTBOX19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles textbox19.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Fecha2.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down leaves the currency fields for the line range, TextBox1.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                textbox19.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Resets the criteria only; the saved settings file is not touched until the form closes.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub

    ''' <summary>
    ''' Order matters: ArmarCondicion refills the condiciones field that MovimientoVenta then passes
    ''' on, and neither runs once Validaciones has shown a message.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        Dim validar As Boolean = Validaciones()
        If validar = True Then
            ArmarCondicion()
            MovimientoVenta()
        End If
    End Sub

    ''' <summary>
    ''' Turns the radio choices into codes, builds the report from informe.InfMovimientoVenta2, and
    ''' shows it in a new VerInformes window on each call.
    ''' </summary>
    Private Sub MovimientoVenta()
        ' Passed as 0 on every call in this code.
        Dim Excluyente As Byte = 0

        Dim Tipoprecio As Byte

        Dim modalidadpago As Byte

        ' Codes 1, 2 and 3 follow the buttons of each group in order; the last button, which
        ' Limpiar selects, gives 3.
        If FlatRadioButton1.Checked = True Then
            Tipoprecio = 1
        ElseIf FlatRadioButton2.Checked = True Then
            Tipoprecio = 2
        Else
            Tipoprecio = 3
        End If
        ' These codes go to the report only. The SQL filter for the same choice is written in
        ' ArmarCondicion, where buttons 4 and 5 test MODALIDADPAGO = 0 and 1.
        If FlatRadioButton4.Checked = True Then
            modalidadpago = 1
        ElseIf FlatRadioButton5.Checked = True Then
            modalidadpago = 2
        Else
            modalidadpago = 3
        End If

        Ver = New VerInformes
        reporte = New Reportes.infMovimientoVentados
        ' The report gets the currency key from textbox19.Tag, the rate as the raw TxtMoneda1
        ' text, canDecimales, each range's codes with their descriptions, both dates as
        ' FechaCadena, and condiciones. The line and family ranges reach it only through
        ' condiciones and their description labels.
        reporte.SetDataSource(informe.InfMovimientoVenta2(textbox19.Tag, Label12.Text, _
                                                          TxtMoneda1.Text, canDecimales, _
                                                          txtNumSucursalDesde.Text, _
                                                          lblDescripSucursalDesde.Text, _
                                                          txtNumSucursalHasta.Text, _
                                                          lblDescripSucursalHasta.Text, _
                                                         TextBox3.Text, Label7.Text, _
                                                         TextBox4.Text, Label5.Text, _
                                                         TextBox5.Text, Label15.Text, _
                                                         TextBox6.Text, Label14.Text, _
                                                         TextBox7.Text, Label21.Text, _
                                                         TextBox8.Text, Label33.Text, _
                                                         Fecha1.FechaCadena, Fecha2.FechaCadena, _
                                                         condiciones, Excluyente, _
                                                         Tipoprecio, modalidadpago, _
                                                         Label20.Text, Label22.Text, Label23.Text, Label24.Text, _
                                                         TextBox11.Text, Label26.Text, _
                                                         TextBox12.Text, Label27.Text))

        ' The viewer's group tree is hidden and the window is opened maximized; Show does not wait
        ' for the viewer, so the criteria form stays usable.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub

    ''' <summary>
    ''' Rebuilds condiciones from scratch. Each pair gives one of three fragments: both bounds give
    ''' an inclusive range, only Desde gives &gt;=, and only Hasta gives &lt;=; two empty boxes add
    ''' nothing. Every fragment starts with AND and ends with a space, so any number of them join
    ''' cleanly.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            ' Example: Desde 001 and Hasta 005 add "AND S.NUMSUCURSAL >= '001' AND S.NUMSUCURSAL
            ' <= '005' ". Single quotes are doubled, so a value O'B becomes 'O''B' and stays a
            ' single literal.
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + txtNumSucursalDesde.Text.Trim.Replace("'", "''") + "' AND S.NUMSUCURSAL <= '" + txtNumSucursalHasta.Text.Trim.Replace("'", "''") + "' "
        End If

        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL >= '" + txtNumSucursalDesde.Text.Trim.Replace("'", "''") + "' "
        End If

        If txtNumSucursalDesde.Text.Trim.Length = 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND S.NUMSUCURSAL <= '" + txtNumSucursalHasta.Text.Trim.Replace("'", "''") + "' "
        End If

        ' Products are filtered on CODIGOBARRA through alias P, the column the product lookup
        ' writes into Text.
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND P.CODIGOBARRA >= '" + TextBox7.Text.Trim.Replace("'", "''") + "' AND P.CODIGOBARRA <= '" + TextBox8.Text.Trim.Replace("'", "''") + "' "
        End If

        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND P.CODIGOBARRA >= '" + TextBox7.Text.Trim.Replace("'", "''") + "' "
        End If

        If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND P.CODIGOBARRA <= '" + TextBox8.Text.Trim.Replace("'", "''") + "' "
        End If

        ' The client, seller, line, family and driver pairs repeat the same three cases, on
        ' aliases CL, VE, L, F and CH.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND CL.NUMCLIENTE >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' AND CL.NUMCLIENTE <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND CL.NUMCLIENTE >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND CL.NUMCLIENTE <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
        End If

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND VE.NUMVENDEDOR >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' AND VE.NUMVENDEDOR <= '" + TextBox6.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND VE.NUMVENDEDOR >= '" + TextBox5.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND VE.NUMVENDEDOR <= '" + TextBox6.Text.Trim.Replace("'", "''") + "' "
        End If

        ' Dates are embedded as FechaCadena text and converted by CAST AS DATETIME on the server,
        ' so that text must be in a format the server reads as a date. Emptiness is tested on
        ' Text, not on FechaCadena.
        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND V.FECHAVENTA >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME) AND V.FECHAVENTA <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
        End If

        If Fecha1.Text.Trim.Length <> 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND V.FECHAVENTA >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME) "
        End If

        If Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND V.FECHAVENTA <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
        End If

        ' The third price button adds no filter, so every price type is included.
        If FlatRadioButton1.Checked = True Then
            condiciones += " AND V.TIPOPRECIO = 1 "
        ElseIf FlatRadioButton2.Checked = True Then
            condiciones += " AND V.TIPOPRECIO = 2 "
        End If

        ' Buttons 4 and 5 test MODALIDADPAGO 0 and 1; the third button leaves the payment mode
        ' unfiltered.
        If FlatRadioButton4.Checked = True Then
            condiciones += " AND V.MODALIDADPAGO = 0 "
        ElseIf FlatRadioButton5.Checked = True Then
            condiciones += " AND V.MODALIDADPAGO = 1 "
        End If

        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND L.NUMLINEA >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' AND L.NUMLINEA <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND L.NUMLINEA >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND L.NUMLINEA <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND F.NUMFAMILIA >= '" + TextBox9.Text.Trim.Replace("'", "''") + "' AND F.NUMFAMILIA <= '" + TextBox10.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND F.NUMFAMILIA >= '" + TextBox9.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND F.NUMFAMILIA <= '" + TextBox10.Text.Trim.Replace("'", "''") + "' "
        End If

        ' Driver bounds are quoted as text here, while Validaciones compares them with Val.
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND CH.NUMCHOFER >= '" + TextBox11.Text.Trim.Replace("'", "''") + "' AND CH.NUMCHOFER <= '" + TextBox12.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
            condiciones = condiciones + "AND CH.NUMCHOFER >= '" + TextBox11.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
            condiciones = condiciones + "AND CH.NUMCHOFER <= '" + TextBox12.Text.Trim.Replace("'", "''") + "' "
        End If
    End Sub

    ''' <summary>
    ''' Checks the criteria in a fixed order and stops at the first problem: it shows a message,
    ''' focuses the box to correct and returns False. The line and family ranges are not checked
    ''' here.
    ''' </summary>
    Function Validaciones() As Boolean
        If txtNumSucursalDesde.Text.Trim.Length <> 0 And txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            ' Text is compared as strings, so Desde "9" with Hasta "10" is refused, because '9'
            ' sorts after '1'. Emptiness is tested on the trimmed text, but the comparison uses
            ' the text as typed.
            If txtNumSucursalDesde.Text > txtNumSucursalHasta.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                txtNumSucursalHasta.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If TextBox7.Text > TextBox8.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox6.Focus()
                Return False
            End If
        End If

        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            ' Drivers use Val, a numeric comparison: 9 to 10 passes here because 9 < 10, and
            ' non-numeric text counts as 0.
            If Val(TextBox11.Text) > Val(TextBox12.Text) Then
                Call Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox12.Focus()
                Return False
            End If
        End If

        ' The currency is checked before the rate, so a missing rate is reported only once a
        ' currency is present.
        If textbox19.Text.Trim = "" Then
            Call Mensaje("Debe ingresar una moneda para el informe", Nothing)
            textbox19.Focus()
            Return False
        ElseIf TxtMoneda1.Text.Trim = "" Then
            Call Mensaje("Debe ingresar una cotizacion", Nothing)
            TxtMoneda1.Focus()
            Return False
        End If

        ' The order check needs both FechaCadena values. It compares FechaDate values, so the
        ' day-month layout of the text plays no part.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Call Mensaje("La fecha desde debe ser Menor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' When focus leaves the box, funcion.descripcion_rango receives the box, its label, the number
    ''' column, the table, the description expression and the company, and its result goes to
    ''' Mensaje.
    ''' </summary>
    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        Call Mensaje(funcion.descripcion_rango(txtNumSucursalDesde, lblDescripSucursalDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated
        Call Mensaje(funcion.descripcion_rango(txtNumSucursalHasta, lblDescripSucursalHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Product descriptions are resolved by CODIGOBARRA, the same column the lookup writes and the
    ''' filter uses.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox7, Label21, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox8, Label33, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' Client descriptions are the trimmed surname and name joined by two spaces.
        Call Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox4, Label5, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox5, Label15, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox6, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' Checks the currency code against MONEDA. An empty box then falls back to the default
    ''' currency; otherwise the decimals and the rate for Fecha2 are refreshed for the chosen
    ''' currency.
    ''' </summary>
    Private Sub TEXTBOX19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox19.Validated
        Call Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, textbox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo), Nothing)
        If textbox19.Text = "" Then
            Call MonedaPredeterminada()
        Else
            Call DecimalMoneda()
            Call MonedaCotizacion()
        End If
    End Sub
    ''' <summary>
    ''' Fills the currency box from the first row funcion.Predeterminado returns, then sets the
    ''' decimals and the rate. Any exception, such as no row at Rows(0), is swallowed. The warning
    ''' depends only on textbox19 being empty, and Limpiar does not clear that box, so after a
    ''' failed lookup the earlier currency stays and no warning appears.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        '--------------vALOR PREDETARMINADO
        Dim tablapred As DataTable = New DataTable
        Try
            tablapred = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            textbox19.Tag = tablapred.Rows(0).Item("CODMONEDA")
            textbox19.Text = tablapred.Rows(0).Item("NUMMONEDA")
            Label12.Text = tablapred.Rows(0).Item("DESMONEDA")
            Call DecimalMoneda()
            Call MonedaCotizacion()
        Catch
        Finally
            If textbox19.Text = "" Then
                Call Mensaje("No existe una moneda predeterminada, por favor ingrese una", Nothing)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The rate is COTIZACION1VENTA from the first row for Fecha2's date, not Fecha1's. It is
    ''' fetched only when the currency is defaulted or validated, so changing Fecha2 afterwards
    ''' leaves the earlier rate in place. If the lookup fails, TxtMoneda1 is left empty, and an
    ''' empty or zero value brings up the warning.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            TxtMoneda1.Text = ""
            Dim tablamoneda As DataTable = New DataTable
            ' The Tag, not the Text, identifies the currency, so the rate follows whatever the
            ' last lookup or default stored there.
            tablamoneda = funcion.Moneda_Cotizacion(EmpCodigo, textbox19.Tag, Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(tablamoneda.Rows(0).Item("COTIZACION1VENTA"))

        Catch ex As Exception

        Finally
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Call Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una", Nothing)
            End If
        End Try
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Sets two separate decimal counts. The rate box shows no decimals when the company's
    ''' DecimalPrincipal is False and CANDECIMALESIMPORTE otherwise, while canDecimales, which the
    ''' report receives, follows the chosen currency's DECIMALES column.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Only the exact text "0" gives zero decimals; any other value from Descripcion_Tabla, an
        ' empty one included, gives CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", textbox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Line Desde: the description comes from LINEA by NUMLINEA into Label20.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox1, Label20, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    ''' <summary>
    ''' Line Desde: the '*' lookup fills Tag, Text and Label20, and Enter moves on to the line Hasta
    ''' box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox2.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox2, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Line Hasta; Enter continues to the family Desde box, TextBox9.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox9.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar Linea", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Family descriptions come from FAMILIA by NUMFAMILIA, into Label23 and Label24.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox9, Label23, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Family Desde: the '*' lookup fills Tag, Text and Label23; Enter moves to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox10.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label23.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox10, Label24, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Family Hasta; Enter moves on to the driver Desde box, TextBox11.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox11.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar Familia", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Driver Desde: the lookup reads CHOFERES, and the number in Text is what ArmarCondicion
    ''' compares with CH.NUMCHOFER.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                TextBox12.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER", "Buscar Chofer/R", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label26.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Driver Hasta is the last box: Enter goes to cmdMostrar, while the Down arrow wraps to the
    ''' first branch box.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                cmdMostrar.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Call Buscar_Tabla("CHOFERES", "DESCHOFER", "CODCHOFER", "NUMCHOFER ", "Buscar Chofer/R", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label27.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If


        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Driver boxes close the arrow-key ring that started at the branch boxes.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox10.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox9.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down wraps to the first branch box, so repeated Down presses cycle through every criterion.
    ''' </summary>
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox11.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                txtNumSucursalDesde.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub


    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up leads back to the rate box, linking the lower block of ranges to the currency fields in
    ''' the arrow-key order.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True

            Case System.Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Driver descriptions come from CHOFERES by NUMCHOFER, into Label26 and Label27, the labels
    ''' the report receives.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox11, Label26, "NUMCHOFER", "CHOFERES", "DESCHOFER", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Call Mensaje(funcion.descripcion_rango(TextBox12, Label27, "NUMCHOFER", "CHOFERES", "DESCHOFER", EmpCodigo), Nothing)
    End Sub

End Class
End Namespace

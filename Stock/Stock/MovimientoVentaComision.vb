' Collects filters for a report built from sales (V.FECHAVENTA) and collections (CO.FECHACOBRO).
' It checks them, turns them into SQL condition text and opens the report in a new viewer window.
' On load it fills the defaults: the user's branch, today's dates, and the default currency with
' its rate. It then restores the window state and gradient colours from ElriVo.xml, and closing
' writes them back. In each box '*' opens Buscar_Tabla, whose pick comes back through
' Campo_clave_tablas, Campo_numero_tablas and Campo_descripcion_tablas. Enter or the arrow keys
' move focus in one fixed order. Mostrar runs Validaciones, then ArmarCondicion, then
' MovimientoVenta.
Namespace Stock
Partial Public Class MovimientoVentaComision

    ''' <summary>
    ''' ArmarCondicion fills this with clauses that each start with AND. They cover branch, product
    ''' code, family, line, category, client, seller, sale date, price type and payment mode. Empty
    ''' text means no extra filter.
    ''' </summary>
    Private condiciones As String = ""      '¿Variable De Condiciones Generales 
    ''' <summary>
    ''' Holds only the collection-date test on CO.FECHACOBRO. Unlike condiciones, its clauses have
    ''' no leading AND. It is empty when neither date box has text.
    ''' </summary>
    Private condiciones1 As String = ""      '¿Variable De Condiciones Generales 
    ''' <summary>
    ''' Repeats just the seller-number range from condiciones, so the report receives the seller
    ''' filter apart from the others.
    ''' </summary>
    Private condicionesVendedor As String = ""

    ''' <summary>
    ''' Decimal places sent to the report. DecimalMoneda sets it to 0 when the chosen currency's
    ''' DECIMALES is "0", otherwise to CANDECIMALESIMPORTE.
    ''' </summary>
    Private canDecimales As Integer

    ''' <summary>
    ''' Only Limpiar uses this instance, for its two branch lookups; every other lookup goes through
    ''' funcion.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' Colour names captured by ColorChanged and written into ElriVo.xml by _Closing. They hold
    ''' Nothing until ColorChanged has run.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Refresh repaints the gradient with the new colour. The names are kept as strings so _Closing
    ''' can store them and Configuraciones can turn them back into colours with Color.FromName.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor,
    ''' and skips the base background paint. LinearGradientBrush throws when the rectangle has zero
    ''' width or height, as when the window is minimised. The empty Catch swallows that and leaves
    ''' the background unpainted.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Try
            Using b As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, _
            BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so the whole form must repaint after a resize;
    ''' otherwise the uncovered areas would keep the old gradient.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Runs last in _Load, so the stored window state and colours override whatever earlier steps
    ''' set. Under the form's own Name key, "1" maximises the window and any other value gives
    ''' Normal. A missing key leaves the state as it was. Color.FromName turns an unknown name into
    ''' a colour whose ARGB value is zero instead of raising an error.
    ''' </summary>
    Private Sub Configuraciones()

        Dim assInfo As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim directorioBase As String = assInfo.Location
        Dim archivo As String = directorioBase
        archivo = System.IO.Path.GetDirectoryName(directorioBase)
        ' The file name is joined with a fixed backslash, so the path follows Windows conventions.
        Dim InfoArchivo As New IO.FileInfo(archivo + "\ElriVo.xml")
        Dim Documento As New Xml.XmlDocument
        Documento.Load(InfoArchivo.FullName)
        ' Reads ElriVo.xml from beside the running assembly. The configuration/Usuario element
        ' must exist, and every add element under it must carry key and value attributes;
        ' otherwise a null reference is raised out of Load. If the file cannot be loaded,
        ' Documento.Load throws. Keys are the form Name, and the Name with Color1 or Color2
        ' appended.
        For Each nodo As Xml.XmlNode In Documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                ' Each add node is tested against all three keys in turn. A node can match only
                ' one of them, and when a key appears twice the later node wins.
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function
    ''' <summary>
    ''' Writes the current window state and colours back into ElriVo.xml, under the same file and
    ''' node rules as Configuraciones.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Repeats the file and node lookup of Configuraciones, but only rewrites value attributes
        ' of nodes that already exist. No node is added for a key the file lacks.
        Dim assInfo As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim directorioBase As String = assInfo.Location
        Dim archivo As String = directorioBase
        archivo = System.IO.Path.GetDirectoryName(directorioBase)
        Dim InfoArchivo As New IO.FileInfo(archivo + "\ElriVo.xml")
        Dim Documento As New Xml.XmlDocument
        Documento.Load(InfoArchivo.FullName)
        For Each nodo As Xml.XmlNode In Documento("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Any state other than Maximized stores "0", so a form closed while minimised
                    ' reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    ' Color1 holds whatever name ColorChanged last captured during this session.
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file in place, and any IO failure is raised out of the Closing
        ' handler.
        Documento.Save(InfoArchivo.FullName)
    End Sub
    ''' <summary>
    ''' Texto wires this to the form's KeyPress. Character 27 is Escape, which closes the form and
    ''' so runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every criterion to its default and is reached from _Load and cmdLimpiar. If
    ''' SucCodigoPertenece is the literal text "NULL", both branch boxes are emptied for free entry.
    ''' Otherwise both boxes get the one branch the user belongs to.
    ''' </summary>
    Public Sub Limpiar()
        If SucCodigoPertenece = "NULL" Then
            Me.txtNumSucursalDesde.Text = ""
            Me.txtNumSucursalHasta.Text = ""
            Me.txtNumSucursalDesde.Focus()
            Me.lblDescripSucursalDesde.Text = ""
            Me.lblDescripSucursalHasta.Text = ""
        Else
            ' The branch number comes from a lookup keyed by the branch code. The description
            ' comes from a second lookup keyed by that number, so the second call depends on the
            ' first returning a number.
            Me.txtNumSucursalDesde.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, CStr(EmpCodigo))
            ' Tag keeps the code and Text the number shown, the same split the '*' search writes.
            Me.txtNumSucursalDesde.Tag = SucCodigoPertenece
            Me.txtNumSucursalHasta.Text = txtNumSucursalDesde.Text
            Me.txtNumSucursalHasta.Tag = txtNumSucursalDesde.Tag
            Me.lblDescripSucursalDesde.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", Me.txtNumSucursalDesde.Text, CStr(EmpCodigo))
            Me.lblDescripSucursalHasta.Text = lblDescripSucursalDesde.Text
            ' Read-only also blocks the '*' search, because both branch KeyPress handlers test
            ' ReadOnly. The report is then confined to this branch.
            Me.txtNumSucursalDesde.ReadOnly = True
            Me.txtNumSucursalHasta.ReadOnly = True
            ' Focus skips the locked branch boxes and goes to the first product box.
            Me.TextBox7.Focus()
        End If

        'DATOS DEL PRODUCTO
        Me.TextBox1.Text = ""
        ' The currency box textbox19 and Label12 are not cleared here. MonedaPredeterminada below
        ' overwrites them, and if its lookup fails they keep their previous contents.
        Me.TextBox2.Text = ""
        Me.TextBox7.Text = ""
        Me.TextBox8.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.TextBox5.Text = ""
        Me.TextBox6.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.TextBox11.Text = ""
        Me.TextBox12.Text = ""

        'DATOS DEL IMPORTE
        Me.Fecha1.Text = ""
        Me.Fecha2.Text = ""

        ' These labels show the descriptions found for the boxes. Clearing them keeps an old
        ' description from staying beside an emptied box.
        Me.Label21.Text = ""
        Me.Label33.Text = ""
        Me.Label5.Text = ""
        Me.Label7.Text = ""
        Me.Label15.Text = ""
        Me.Label14.Text = ""
        Me.Label31.Text = ""
        Me.Label28.Text = ""
        Me.Label27.Text = ""
        Me.Label18.Text = ""
        Me.Label23.Text = ""
        Me.Label29.Text = ""

        ' ResetText and then today's date make both dates default to the current day, in the
        ' current culture's short-date format. The default range is therefore a single day.
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()

        Me.Fecha1.Text = Now().ToShortDateString
        Me.Fecha2.Text = Now().ToShortDateString
        'MONEDA Y COTIZACION
        Campo_clave_tablas = 0
        ' Must come after the dates are set, because MonedaCotizacion looks up the rate for
        ' Fecha2's date.
        MonedaPredeterminada()

        'TIPO DE PRECIO
        Me.FlatRadioButton3.Checked = True

        'TIPO DE MODALIDAD
        Me.FlatRadioButton6.Checked = True
    End Sub
    ''' <summary>
    ''' Sets the captions and tooltips. The three product-group label pairs take their names from
    ''' PRODUCTO1, PRODUCTO2 and PRODUCTO3; with PRODUCTO1 set to "X" they read "Desde X" and "Hasta
    ''' X". Each call also attaches Salir once more, so a second call would run the Escape handler
    ''' twice; _Load calls it once.
    ''' </summary>
    Public Sub Texto()
        Me.Label1.Text = "Desde Sucursal"
        Me.Label6.Text = "Hasta Sucursal"

        Me.Label4.Text = "Desde Producto"
        Me.Label10.Text = "Hasta Producto"

        Me.Label17.Text = "Desde " + PRODUCTO1
        Me.Label16.Text = "Hasta " + PRODUCTO1

        Me.Label20.Text = "Desde " + PRODUCTO2
        Me.Label19.Text = "Hasta " + PRODUCTO2

        Me.Label24.Text = "Desde " + PRODUCTO3
        Me.Label22.Text = "Hasta " + PRODUCTO3

        Me.Label3.Text = "Desde Cliente"
        Me.Label2.Text = "Hasta Cliente"

        Me.Label13.Text = "Desde Vendedor"
        Me.Label9.Text = "Hasta Vendedor"

        Me.Label8.Text = "Desde Fecha"
        Me.Label11.Text = "Hasta Fecha"

        Me.Label38.Text = "Moneda"
        Me.Label39.Text = "Cotización"


        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"
        Me.FlatCheckBox2.Text = "Totales por Vendedor"


        Me.Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler Me.KeyPress, AddressOf Me.Salir
    End Sub
    ''' <summary>
    ''' AsignarEventos runs before any field is filled. Limpiar then loads the defaults, including
    ''' the database lookups for branch, currency and rate. Texto sets the captions, and
    ''' Configuraciones runs last so the saved window state and colours apply on top.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Me.Limpiar()
        Me.Texto()
        Configuraciones()
    End Sub
    ''' <summary>
    ''' Every lookup box below repeats this character filter and search trigger with small changes.
    ''' A character not found in StringCadena (InStr returns 0) is swallowed by setting e.Handled,
    ''' and Enter moves on to the next box. '*' opens Buscar_Tabla; a nonzero Campo_clave_tablas
    ''' afterwards counts as a pick and fills Tag with the key, Text with the number and the label
    ''' with the description. The asterisk itself is never typed.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        ' This filter runs first, so Enter and '*' only act if StringCadena contains them.
        ' Otherwise they are zeroed before the later checks see them.
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.txtNumSucursalHasta.Focus()
            End If
        End If
        ' The ReadOnly test keeps a user whom Limpiar tied to one branch from choosing another
        ' through the search.
        If KeyAscii = 42 And Me.txtNumSucursalDesde.ReadOnly = False Then
            ' The empty strings fill the optional filter and extra-column arguments, which the
            ' branch search leaves unused.
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.txtNumSucursalDesde.Tag = Campo_clave_tablas
                Me.txtNumSucursalDesde.Text = Campo_numero_tablas
                Me.lblDescripSucursalDesde.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtNumSucursalHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalHasta.KeyPress

        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the last branch box goes to TextBox7, the first product box.
                Me.TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 And Me.txtNumSucursalHasta.ReadOnly = False Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.txtNumSucursalHasta.Tag = Campo_clave_tablas
                Me.txtNumSucursalHasta.Text = Campo_numero_tablas
                Me.lblDescripSucursalHasta.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The filter text stops at "CODEMPRESA =" with no value, so the query is complete only
            ' if Buscar_Tabla appends the company. The argument pairs that follow each give an
            ' extra column or expression and its caption. They show the original code and the
            ' entry date formatted with SQL Server style 103 (dd/mm/yyyy).
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA =", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then

                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label21.Text = Campo_descripcion_tablas


            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the second product box goes to the family boxes, not the clients. The
                ' full Enter order is branch, product, family, line, category, client, seller,
                ' dates, currency, rate, Mostrar.
                Me.TextBox1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "PRODUCTOACTIVO = 1 AND CODEMPRESA =", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then

                Me.TextBox8.Tag = Campo_clave_tablas
                Me.TextBox8.Text = Campo_numero_tablas
                Me.Label33.Text = Campo_descripcion_tablas


            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The client search shows the surname as its description. Name, id number, tax number
            ' and entry date are extra columns, each paired with its caption.
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox3.Tag = Campo_clave_tablas
                Me.TextBox3.Text = Campo_numero_tablas
                Me.Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("CLIENTES", "APELLIDO", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "FECHAINGRESO", "Fecha de Ingreso", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox4.Tag = Campo_clave_tablas
                Me.TextBox4.Text = Campo_numero_tablas
                Me.Label5.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The alias V lets the extra column be a correlated subquery. It shows the linked
            ' user's name, or empty text when no user is linked.
            Call Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox5.Tag = Campo_clave_tablas
                Me.TextBox5.Text = Campo_numero_tablas
                Me.Label15.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the last seller box moves on to the first date.
                Me.Fecha1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("VENDEDOR V", "V.DESVENDEDOR", "V.CODVENDEDOR", "V.NUMVENDEDOR", "Buscar Vendedor", "", "", "", "(ISNULL((SELECT DESUSUARIO FROM USUARIO U WHERE U.CODUSUARIO = V.USUARIO), ''))", "Usuario", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox6.Tag = Campo_clave_tablas
                Me.TextBox6.Text = Campo_numero_tablas
                Me.Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The date boxes skip the StringCadena filter and never set e.Handled. Every key, '*'
    ''' included, still reaches the date control; '*' first shows Fecha1.Mensaje.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then
            Me.Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If KeyAscii = 13 Then
            ' Enter from the second date goes to the currency box.
            Me.textbox19.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub
    Private Sub TEXTBOX19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TxtMoneda1.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' A currency picked here only gets its decimals and rate when the box is validated on
            ' leaving, in TEXTBOX19_Validated.
            Call Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.textbox19.Tag = Campo_clave_tablas
                Me.textbox19.Text = Campo_numero_tablas
                Me.Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The rate box only filters characters and jumps to cmdMostrar on Enter; it has no search.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox2.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The search title uses PRODUCTO1, so it matches the caption Texto gave the family
            ' labels.
            Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " + PRODUCTO1 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox1.Tag = Campo_clave_tablas
                Me.TextBox1.Text = Campo_numero_tablas
                Me.Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox9.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " + PRODUCTO1 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox2.Tag = Campo_clave_tablas
                Me.TextBox2.Text = Campo_numero_tablas
                Me.Label28.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox10.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The line search is titled with PRODUCTO2, as the line labels are.
            Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " + PRODUCTO2 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox9.Tag = Campo_clave_tablas
                Me.TextBox9.Text = Campo_numero_tablas
                Me.Label27.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))


        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox11.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " + PRODUCTO2 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox10.Tag = Campo_clave_tablas
                Me.TextBox10.Text = Campo_numero_tablas
                Me.Label18.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Me.TextBox12.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            ' The category (RUBRO) search is titled with PRODUCTO3.
            Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + PRODUCTO3 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox11.Tag = Campo_clave_tablas
                Me.TextBox11.Text = Campo_numero_tablas
                Me.Label23.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                ' Enter from the last category box reaches TextBox3, the first client box.
                Me.TextBox3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " + PRODUCTO3 + "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox12.Tag = Campo_clave_tablas
                Me.TextBox12.Text = Campo_numero_tablas
                Me.Label29.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#Region "EVENTO_KEY_DOWN"
    ''' <summary>
    ''' The arrow keys walk the same order as Enter, in both directions, and wrap around. Up from
    ''' here goes to the rate box TxtMoneda1, and Down from TxtMoneda1 comes back here.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalDesde.KeyDown

        Select Case e.KeyCode

            Case Windows.Forms.Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.txtNumSucursalHasta.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub txtNumSucursalHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNumSucursalHasta.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.txtNumSucursalDesde.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    ' -------------------------------------
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.txtNumSucursalHasta.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown

        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox7.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox12.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox4.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox5.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox6.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.textbox19.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TEXTBOX19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox19.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.txtNumSucursalDesde.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox8.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up

                Me.TextBox1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down

                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up

                Me.TextBox2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down

                Me.TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up

                Me.TextBox9.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down

                Me.TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub
    ' -------------------------------------
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Me.TextBox11.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Re-running Limpiar also reloads the default currency and its rate from the database.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    ''' <summary>
    ''' ArmarCondicion rebuilds the three condition fields from the current boxes, and
    ''' MovimientoVenta sends those fields. Without the rebuild, the previous run's filters would be
    ''' sent. When Validaciones fails, nothing is built and no report opens.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            Call MovimientoVenta()
        End If
    End Sub
    ' ----------------------------------------------
    Private Sub MovimientoVenta()
        Dim ModalidadPago, TipoPrecio, GenerarTotalPorVendedor As Byte
        ' codVersion is always 0 here.
        Dim codVersion As Byte = 0

        'GenerarTotalPorVendedor *
        If FlatCheckBox2.Checked = True Then
            GenerarTotalPorVendedor = 1
        Else
            GenerarTotalPorVendedor = 0
        End If

        'TIPO DE PRECIO*
        If FlatRadioButton1.Checked = True Then
            TipoPrecio = 1
        ElseIf FlatRadioButton2.Checked = True Then
            TipoPrecio = 2
        Else
            TipoPrecio = 3
        End If

        'MODALIDAD DE PAGO
        If FlatRadioButton4.Checked = True Then
            ModalidadPago = 1
        ElseIf FlatRadioButton5.Checked = True Then
            ModalidadPago = 2
        Else
            ModalidadPago = 3
        End If

        Ver = New VerInformes
        reporte = New Reportes.InfMovimientoVentaComision
        ' CLng needs a numeric currency code in the Tag, as stored by MonedaPredeterminada and the
        ' '*' search. Validaciones only checks that the box text is not empty.
        reporte.SetDataSource(informe.InfMovimientoVentaComision(CLng(Me.textbox19.Tag), Me.Label12.Text, Me.TxtMoneda1.Text, canDecimales, Me.txtNumSucursalDesde.Text, Me.lblDescripSucursalDesde.Text, Me.txtNumSucursalHasta.Text, Me.lblDescripSucursalHasta.Text, TextBox3.Text, Label7.Text, TextBox4.Text, Label5.Text, TextBox5.Text, Label15.Text, TextBox6.Text, Label14.Text, TextBox7.Text, Label21.Text, TextBox8.Text, Label33.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, GenerarTotalPorVendedor, condiciones, condiciones1, condicionesVendedor, codVersion, TipoPrecio, ModalidadPago))

        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example a'b
    ''' becomes a''b, which SQL Server reads back as a'b.
    ''' </summary>
    Private Function EscaparComillas(ByVal texto As String) As String
        Return texto.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Clears and rebuilds the three condition strings. Each from/to pair takes one of four shapes:
    ''' both filled gives &gt;= from AND &lt;= to, only from gives &gt;= from, only to gives &lt;=
    ''' to, and neither gives nothing. For example, branch from "001" with an empty to appends "AND
    ''' S.NUMSUCURSAL &gt;= '001' ". Values are compared as quoted text.
    ''' </summary>
    Private Sub ArmarCondicion()
        Me.condiciones = ""
        Me.condiciones1 = ""
        Me.condicionesVendedor = ""
        Dim numsucurdesd As String
        Dim numsucurhast As String


        'Condiciones Sucursal
        numsucurdesd = EscaparComillas(Me.txtNumSucursalDesde.Text.Trim)
        numsucurhast = EscaparComillas(Me.txtNumSucursalHasta.Text.Trim)
        If numsucurdesd.Length <> 0 And numsucurhast.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & numsucurdesd & "' AND S.NUMSUCURSAL <= '" & numsucurhast & "' "
        End If
        If numsucurdesd.Length <> 0 And numsucurhast.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & numsucurdesd & "' "
        End If
        If numsucurdesd.Length = 0 And numsucurhast.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & numsucurhast & "' "
        End If
        'Condiciones Producto
        Dim codprodudesd As String = EscaparComillas(Me.TextBox7.Text.Trim)
        Dim codprodhast As String = EscaparComillas(Me.TextBox8.Text.Trim)
        If codprodudesd.Length <> 0 And codprodhast.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & codprodudesd & "' AND P.CODIGOBARRA <= '" & codprodhast & "' "
        End If
        If codprodudesd.Length <> 0 And codprodhast.Length = 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA >= '" & codprodudesd & "' "
        End If
        If codprodudesd.Length = 0 And codprodhast.Length <> 0 Then
            condiciones = condiciones & "AND P.CODIGOBARRA <= '" & codprodhast & "' "
        End If


        ' The family, line and category pairs test and quote the text as typed, without Trim.
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & EscaparComillas(Me.TextBox1.Text) & "' AND F.NUMFAMILIA <= '" & EscaparComillas(Me.TextBox2.Text) & "' "
        End If
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA >= '" & EscaparComillas(Me.TextBox1.Text) & "'"
        End If
        If Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND F.NUMFAMILIA <= '" & EscaparComillas(Me.TextBox2.Text) & "' "
        End If

        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND L.NUMLINEA >= '" & EscaparComillas(Me.TextBox9.Text) & "' AND L.NUMLINEA <= '" & EscaparComillas(Me.TextBox10.Text) & "' "
        End If
        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND L.NUMLINEA >= '" & EscaparComillas(Me.TextBox9.Text) & "'"
        End If
        If Me.TextBox9.Text.Length = 0 And Me.TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND L.NUMLINEA <= '" & EscaparComillas(Me.TextBox10.Text) & "' "
        End If

        If Me.TextBox11.Text.Length <> 0 And Me.TextBox12.Text.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & EscaparComillas(Me.TextBox11.Text) & "' AND R.NUMRUBRO <= '" & EscaparComillas(Me.TextBox12.Text) & "' "
        End If
        If Me.TextBox11.Text.Length <> 0 And Me.TextBox12.Text.Length = 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO >= '" & EscaparComillas(Me.TextBox11.Text) & "'"
        End If
        If Me.TextBox11.Text.Length = 0 And Me.TextBox12.Text.Length <> 0 Then
            condiciones = condiciones & "AND R.NUMRUBRO <= '" & EscaparComillas(Me.TextBox12.Text) & "' "
        End If

        'Condiciones Cliente
        Dim Numclientedesd As String = EscaparComillas(Me.TextBox3.Text.Trim)
        Dim Numclientehast As String = EscaparComillas(Me.TextBox4.Text.Trim)
        If Numclientedesd.Length <> 0 And Numclientehast.Length <> 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & Numclientedesd & "' AND CL.NUMCLIENTE <= '" & Numclientehast & "' "
        End If
        If Numclientedesd.Length <> 0 And Numclientehast.Length = 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE >= '" & Numclientedesd & "' "
        End If
        If Numclientedesd.Length = 0 And Numclientehast.Length <> 0 Then
            condiciones = condiciones & "AND CL.NUMCLIENTE <= '" & Numclientehast & "' "
        End If
        'Condiciones Vendedor
        Dim NumVendedordesd As String = EscaparComillas(Me.TextBox5.Text.Trim)
        Dim NumVendedorhast As String = EscaparComillas(Me.TextBox6.Text.Trim)
        'todos
        If NumVendedordesd.Length <> 0 And NumVendedorhast.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" & NumVendedordesd & "' AND VE.NUMVENDEDOR <= '" & NumVendedorhast & "' "
        End If
        If NumVendedordesd.Length <> 0 And NumVendedorhast.Length = 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR >= '" & NumVendedordesd & "' "
        End If
        If NumVendedordesd.Length = 0 And NumVendedorhast.Length <> 0 Then
            condiciones = condiciones & "AND VE.NUMVENDEDOR <= '" & NumVendedorhast & "' "
        End If
        'comisionado
        If NumVendedordesd.Length <> 0 And NumVendedorhast.Length <> 0 Then
            condicionesVendedor = condicionesVendedor & "AND VE.NUMVENDEDOR >= '" & NumVendedordesd & "' AND VE.NUMVENDEDOR <= '" & NumVendedorhast & "' "
        End If
        If NumVendedordesd.Length <> 0 And NumVendedorhast.Length = 0 Then
            condicionesVendedor = condicionesVendedor & "AND VE.NUMVENDEDOR >= '" & NumVendedordesd & "' "
        End If
        If NumVendedordesd.Length = 0 And NumVendedorhast.Length <> 0 Then
            condicionesVendedor = condicionesVendedor & "AND VE.NUMVENDEDOR <= '" & NumVendedorhast & "' "
        End If

        'Condiciones Fecha
        Dim Fechadesd As String = Me.Fecha1.Text.Trim
        Dim fechahast As String = Me.Fecha2.Text.Trim
        If Fechadesd.Length <> 0 And fechahast.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fechadesd.Length <> 0 And fechahast.Length = 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fechadesd.Length = 0 And fechahast.Length <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        ' The same dates also go into condiciones1, tested against CO.FECHACOBRO and without a
        ' leading AND. With both dates set it reads " CO.FECHACOBRO >= CAST('from' AS DATETIME)
        ' AND CO.FECHACOBRO <= CAST('to' AS DATETIME) ".
        If Fechadesd.Length <> 0 And fechahast.Length <> 0 Then
            condiciones1 = condiciones1 & " CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fechadesd.Length <> 0 And fechahast.Length = 0 Then
            condiciones1 = condiciones1 & " CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If
        If Fechadesd.Length = 0 And fechahast.Length <> 0 Then
            condiciones1 = condiciones1 & " CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        'TIPO DE PRECIO FACTURADO
        If FlatRadioButton1.Checked = True Then
            condiciones = condiciones & " AND V.TIPOPRECIO = 1 "
        ElseIf FlatRadioButton2.Checked = True Then
            condiciones = condiciones & " AND V.TIPOPRECIO = 2 "
        End If

        'MODALIDAD DE PAGO
        If FlatRadioButton4.Checked = True Then
            condiciones = condiciones & " AND V.MODALIDADPAGO = 0 "
        ElseIf FlatRadioButton5.Checked = True Then
            condiciones = condiciones & " AND V.MODALIDADPAGO = 1 "
        End If
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure. That failure shows one message,
    ''' focuses the box to correct and returns False; True means every check passed. Only the
    ''' branch, product, client and seller pairs are checked for order, not family, line or
    ''' category. Currency and rate are required, and the dates are compared only when both
    ''' FechaCadena values are non-empty.
    ''' </summary>
    Function Validaciones() As Boolean
        'Sucursales: Debe Elegir un Hasta >= Desde
        If Me.txtNumSucursalDesde.Text.Trim.Length <> 0 And Me.txtNumSucursalHasta.Text.Trim.Length <> 0 Then
            ' The emptiness test trims, but the comparison uses the untrimmed text and compares it
            ' character by character as strings, not as numbers.
            If Me.txtNumSucursalDesde.Text > Me.txtNumSucursalHasta.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.txtNumSucursalHasta.Focus()
                Return False
            End If
        End If
        'Producto: Debe Elegir un Hasta >= Desde
        If Me.TextBox7.Text.Trim.Length <> 0 And Me.TextBox8.Text.Trim.Length <> 0 Then
            If Me.TextBox7.Text > Me.TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox8.Focus()
                Return False
            End If
        End If
        'Cliente: Debe Elegir un Hasta >= Desde
        If Me.TextBox3.Text.Trim.Length <> 0 And Me.TextBox4.Text.Trim.Length <> 0 Then
            If Me.TextBox3.Text > Me.TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox4.Focus()
                Return False
            End If
        End If
        'Vendedor: Debe Elegir un Hasta >= Desde
        If Me.TextBox5.Text.Trim.Length <> 0 And Me.TextBox6.Text.Trim.Length <> 0 Then
            If Me.TextBox5.Text > Me.TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Me.TextBox6.Focus()
                Return False
            End If
        End If

        ' Only the text is checked; a box holding only spaces fails.
        If Me.TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            Me.textbox19.Focus()
            Return False
        End If

        If Me.TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            Me.TxtMoneda1.Focus()
            Return False
        End If



        'Fecha: La desde <= la hasta
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' Only a Fecha2 earlier than Fecha1 fails, so equal dates pass.
            If Me.Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Me.Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function

#Region " Eventos Validated "
    ''' <summary>
    ''' On leaving each box, funcion.descripcion_rango receives the box, its label, the number
    ''' column, the table, the description column and the company code. Whatever text it returns is
    ''' passed to Mensaje.
    ''' </summary>
    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        Mensaje(funcion.descripcion_rango(txtNumSucursalDesde, lblDescripSucursalDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNumSucursalHasta.Validated
        Mensaje(funcion.descripcion_rango(txtNumSucursalHasta, lblDescripSucursalHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Product boxes use descripcion_rango_producto. The column argument carries
        ' "PRODUCTOACTIVO = 1 AND" in front of CODIGOBARRA, so that text includes the
        ' active-product test.
        Mensaje(funcion.descripcion_rango_producto(TextBox7, Label21, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango_producto(TextBox8, Label33, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The description argument is an SQL expression joining the trimmed surname and name with
        ' two spaces, so the label shows both.
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label5, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+ '  '+RTRIM(NOMBRE)", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(funcion.descripcion_rango(TextBox5, Label15, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje)
    End Sub
    ' -------------------------------------
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje)
    End Sub
    ' -------------------------------------
    Private Sub TEXTBOX19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        ' cmdMostrar is passed along with the box and label. If the box is empty afterwards, the
        ' default currency is reloaded. Otherwise the decimals and rate for the chosen currency
        ' are loaded, decimals first so TxtMonedaDecimales is already set when the rate is
        ' written.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, textbox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", CStr(EmpCodigo)))
        If Me.textbox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label31, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label28, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label27, "NUMLINEA", "LINEA", "DESLINEA", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label18, "NUMLINEA", "LINEA", "DESLINEA", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Mensaje(funcion.descripcion_rango(TextBox11, Label23, "NUMRUBRO", "RUBRO", "DESRUBRO", CStr(EmpCodigo)))
    End Sub
    ' -------------------------------------
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Mensaje(funcion.descripcion_rango(TextBox12, Label29, "NUMRUBRO", "RUBRO", "DESRUBRO", CStr(EmpCodigo)))
    End Sub

#End Region

#Region "Funciones Monedas"

    ''' <summary>
    ''' Takes the first row that funcion.Predeterminado returns for MONEDA, with PRIORIDAD as its
    ''' last argument; "Table" is the name a DataAdapter gives the first table it fills. Rows(0)
    ''' throws when no row came back. The empty Catch swallows that, skipping DecimalMoneda and
    ''' MonedaCotizacion. Finally then reports a missing default only when textbox19 is empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try

            Dim Table1 As New DataTable
            Table1 = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", _
                                            "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            Me.textbox19.Tag = Table1.Rows(0)("CODMONEDA")
            Me.textbox19.Text = Table1.Rows(0)("NUMMONEDA")
            Me.Label12.Text = Table1.Rows(0)("DESMONEDA")

            ' Decimals before the rate, the same order TEXTBOX19_Validated uses.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If Me.textbox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Clears the rate first, so a failed lookup leaves the box empty and triggers the message. The
    ''' rate is COTIZACION1VENTA from the first row returned for the chosen currency and Fecha2's
    ''' date, so it belongs to the to-date.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            TxtMoneda1.Text = ""
            Dim Table1 As New DataTable
            Table1 = funcion.Moneda_Cotizacion(EmpCodigo, CLng(textbox19.Tag), Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(Table1.Rows(0)("COTIZACION1VENTA"))
        Catch ex As Exception
        Finally
            ' OrElse stops at an empty string, because converting "" to a number for the = 0
            ' comparison would throw. A rate of zero also shows the message.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Me.Fecha2.FechaCadena + " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two values independently. TxtMoneda1 gets its decimal places from the company setting
    ''' DecimalPrincipal: False gives 0 and True gives CANDECIMALESIMPORTE. canDecimales comes from
    ''' the chosen currency's DECIMALES column. For example, a currency whose DECIMALES is "0" sends
    ''' 0 decimals to the report, even when the rate box shows decimals.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        ' Any DECIMALES value other than the text "0", empty text included, yields
        ' CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.textbox19.Tag, CStr(EmpCodigo)) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CInt(CANDECIMALESIMPORTE)
        End If
    End Sub
#End Region

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub
End Class
End Namespace

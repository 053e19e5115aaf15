' Builds a stock report of products grouped by supplier. The form collects optional from/to ranges
' for supplier number, product barcode and branch number, plus a quantity filter and a sort
' choice. It turns these into a SQL condition fragment and a sort key, passes them to
' informe.InfProveedorProducto, and shows the result in a Crystal Reports viewer. On load, Texto
' sets captions and attaches the Escape handler, Limpiar resets the fields, and Configuraciones
' restores window state and gradient colours from ElriVo.xml; _Closing writes them back. Pressing
' Mostrar runs Validaciones, then ArmarCondicion, then infRangoProveedor, which reads the
' condicion field that ArmarCondicion has just built.
Imports System.Xml
Imports System.IO
Namespace Stock
Partial Public Class RangoProveedor_Producto
    Dim SentSucursal As New SentSucursal.Sucursal
    Dim SentCliente As New SentClientes.Clientes
    Dim dtZona As DataTable
    Dim DtZona2 As DataTable
    Dim newRow1 As DataRow
    Dim i As Integer
    Dim zona1 As String
    Dim zona2 As String
    Dim desZona1 As String
    Dim desZona2 As String
    Dim tipo As Integer
    ''' <summary>
    ''' SQL filter text that ArmarCondicion rebuilds on every Mostrar. Each piece begins with "AND
    ''' ", and an empty string means no filter at all.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Sort key set by infRangoProveedor from the radio buttons; it stays empty when no button is
    ''' checked.
    ''' </summary>
    Dim orden As String
    ''' <summary>
    ''' Colour names stored by ColorChanged and written to ElriVo.xml by _Closing; they hold only
    ''' what the last ColorChanged call stored.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    'GradientBorder
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh the Panel to apply new colors.
        Me.Refresh()
        ' Colours are kept as names so that _Closing can save them as text and Configuraciones can
        ' rebuild them with Color.FromName.
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of the default background. Any exception while building or filling the brush is
    ''' swallowed, as when a zero-size client area makes the brush constructor throw. Finally
    ''' disposes the brush whether or not the fill succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush _
                (Me.ClientRectangle, Me.TopLeftColor.Color, _
                Me.BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If brush IsNot Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is stretched over the whole client rectangle, so a resize has to repaint
    ''' everything rather than only the newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the assembly's folder. In configuration/Usuario, "add" entries keyed
    ''' by the form name hold window state ("1" means maximized). Keys with "Color1" and "Color2"
    ''' appended hold the gradient colours.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Apariencia As XmlNode
        Dim Grupos As XmlNode
        Dim DatoApariencia As XmlNode
        Dim Asm As Reflection.Assembly
        Dim FullName As String
        Dim Path As String
        Dim Xmlarchivo As FileInfo

        ' The settings file is looked up in the folder of the running assembly, not in the current
        ' working directory.
        Asm = System.Reflection.Assembly.GetExecutingAssembly
        FullName = Asm.Location
        Path = FullName
        Path = System.IO.Path.GetDirectoryName(FullName)

        Xmlarchivo = New FileInfo(Path & "\" & "ElriVo.xml")

        Dim doc As New XmlDocument()
        ' Load throws if the file is missing or malformed. Nothing here catches that, so the
        ' exception propagates out of the call from _Load.
        doc.Load(Xmlarchivo.FullName)

        Apariencia = doc("configuration")("Usuario")

        ' Only direct children of configuration/Usuario are scanned, and only add elements count.
        ' For a form whose Name is F, key F with value "1" maximizes the window and any other
        ' value gives Normal. Key FColor1 with value Navy sets TopLeftColor, and FColor2 sets
        ' BottomRightColor in the same way.
        For Each Grupos In Apariencia
            If Grupos.Name = "add" Then
                ' An add element with no key or value attribute makes GetNamedItem return Nothing,
                ' and the .Value access then throws.
                If Grupos.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Grupos.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If Grupos.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Me.TopLeftColor.Color = Color.FromName(Grupos.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Grupos.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Me.BottomRightColor.Color = Color.FromName(Grupos.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It rereads ElriVo.xml and overwrites the value of each matching add
    ''' entry with the current window state ("1" if maximized, "0" otherwise) and with the stored
    ''' colour names. Only entries already in the file are updated and none are created, so a key
    ''' absent from the file is never persisted.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim Apariencia As XmlNode
        Dim Grupos As XmlNode
        Dim DatoApariencia As XmlNode
        Dim Asm As Reflection.Assembly
        Dim FullName As String
        Dim Path As String
        Dim Xmlarchivo As FileInfo

        Asm = System.Reflection.Assembly.GetExecutingAssembly
        FullName = Asm.Location
        Path = FullName
        Path = System.IO.Path.GetDirectoryName(FullName)

        Xmlarchivo = New FileInfo(Path & "\" & "ElriVo.xml")

        Dim doc As New XmlDocument()
        doc.Load(Xmlarchivo.FullName)

        Apariencia = doc("configuration")("Usuario")

        For Each Grupos In Apariencia
            If Grupos.Name = "add" Then
                If Grupos.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        Grupos.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Grupos.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Grupos.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Grupos.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Grupos.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Grupos.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file, so every other section loaded above is written back
        ' unchanged.
        doc.Save(Xmlarchivo.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character code 27 is Escape, which closes the form
    ''' and so also runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' Resets all six range boxes and their description labels, then rebuilds the quantity list and
    ''' restores the default sort.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label6.Text = ""
        Label10.Text = ""
        txtProdD.Text = ""
        txtProdH.Text = ""
        Label8.Text = ""
        Label7.Text = ""
        txtSucD.Text = ""
        txtSucH.Text = ""
        Label9.Text = ""
        Label11.Text = ""

        Try
            cargarbox()
            FlatComboBox1.SelectedIndex = 4

        Catch ex As Exception

        End Try
        ' FlatRadioButton4 is the default sort, which infRangoProveedor maps to PROVEEDOR.
        FlatRadioButton4.Checked = True
        TextBox1.Focus()
    End Sub
    Private Sub Texto()
        ' Both tables are recreated empty each time Texto runs.
        dtZona = New DataTable("ZONA")
        DtZona2 = New DataTable("ZONA")
        Label1.Text = "Desde Proveedor"
        Label14.Text = "Hasta Proveedor"
        Label3.Text = "Desde Producto"
        Label2.Text = "Hasta Producto"
        Label22.Text = "Existencia"
        Label5.Text = "Desde Sucursal"
        Label4.Text = "Hasta Sucursal"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Texto runs first to set captions, and Limpiar then fills the combo. Configuraciones runs
    ''' last, so a missing or malformed ElriVo.xml throws only after the fields are already set up.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Validaciones can stop the report. ArmarCondicion must run before infRangoProveedor
        ' because the report reads the condicion field that it fills.
        If Validaciones() Then
            ArmarCondicion()
            infRangoProveedor()
        End If
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Any key not found in StringCadena is zeroed and swallowed by setting Handled. Enter (13)
    ''' moves focus along the chain TextBox1, TextBox2, txtProdD, txtProdH, txtSucD, txtSucH,
    ''' cmdMostrar. An asterisk (42) opens the supplier lookup, but only if '*' is itself in
    ''' StringCadena, since otherwise it has already been zeroed. The same pattern repeats in every
    ''' range box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then TextBox2.Focus()
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")
            ' A nonzero Campo_clave_tablas after Buscar_Tabla counts as a selection: the key goes
            ' to Tag, the visible number to Text and the description to the label. A zero leaves
            ' the box as it was.
            If Not (Campo_clave_tablas = 0) Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            ' The asterisk itself is always discarded, so it never appears in the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filtering as TextBox1_KeyPress. Enter moves to txtProdD, and the lookup fills TextBox2
    ''' and Label10.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtProdD.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PROVEEDOR", "APELLIDO", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "NOMBRE", "Nombre", "NUMCEDULA", "DNI", "RUC", "RUC", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' When the box is left, descripcion_rango receives the box, its label, the number column, the
    ''' table and the description column, plus EmpCodigo. Whatever text it returns is shown through
    ''' Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label6, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", EmpCodigo))
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label10, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Only the supplier pair is checked, and only when both ends are filled. The &lt; compares
    ''' strings, not numbers: from "9" to "10" is rejected because "10" sorts before "9", while from
    ''' "09" to "10" passes.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 And TextBox2.Text < TextBox1.Text Then
            Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
            TextBox2.Focus()
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal; for example, O'Hara
    ''' becomes O''Hara.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    ''' <summary>
    ''' Handles each of the three ranges the same way. Both ends filled give an inclusive &gt;= and
    ''' &lt;= pair, one end filled gives an equality on that value, and two empty boxes add nothing.
    ''' For example, supplier boxes "100" and "200" give AND PRV.NUMPROVEEDOR &gt;= '100' AND
    ''' PRV.NUMPROVEEDOR &lt;= '200' with a trailing space. All values are compared as quoted
    ''' literals.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND PRV.NUMPROVEEDOR >= '" & SqlTexto(TextBox1.Text) & "' AND PRV.NUMPROVEEDOR <= '" & SqlTexto(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND PRV.NUMPROVEEDOR = '" & SqlTexto(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND PRV.NUMPROVEEDOR = '" & SqlTexto(TextBox2.Text) & "' "
        End If

        If txtProdD.Text.Length <> 0 And txtProdH.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & SqlTexto(txtProdD.Text) & "' AND P.CODIGOBARRA <= '" & SqlTexto(txtProdH.Text) & "' "
        End If
        If txtProdD.Text.Length <> 0 And txtProdH.Text.Length = 0 Then
            condicion = condicion & "AND P.CODIGOBARRA = '" & SqlTexto(txtProdD.Text) & "'"
        End If
        If txtProdD.Text.Length = 0 And txtProdH.Text.Length <> 0 Then
            condicion = condicion & "AND P.CODIGOBARRA = '" & SqlTexto(txtProdH.Text) & "' "
        End If

        If txtSucD.Text.Length <> 0 And txtSucH.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & SqlTexto(txtSucD.Text) & "' AND S.NUMSUCURSAL <= '" & SqlTexto(txtSucH.Text) & "' "
        End If
        If txtSucD.Text.Length <> 0 And txtSucH.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL = '" & SqlTexto(txtSucD.Text) & "'"
        End If
        If txtSucD.Text.Length = 0 And txtSucH.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL = '" & SqlTexto(txtSucH.Text) & "' "
        End If

        Select Case FlatComboBox1.Text
            Case "POSITIVO"
                condicion = condicion & "AND PRS.CANTIDAD > 0 "

            Case "NEGATIVO"
                condicion = condicion & "AND PRS.CANTIDAD < 0 "

            Case "CERO"
                condicion = condicion & "AND PRS.CANTIDAD = 0 "

            Case "POS. Y NEG."
                condicion = condicion & "AND PS.CANTIDAD <> 0 "
        End Select
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
    Private Sub txtProdD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProdD.TextChanged

    End Sub
    ''' <summary>
    ''' Item order matters because Limpiar selects by index 4, so inserting or reordering items
    ''' changes the default filter. Clear keeps repeated resets from piling up duplicate items.
    ''' </summary>
    Private Sub cargarbox()
        FlatComboBox1.Items.Clear()
        FlatComboBox1.Items.Add("TODOS")
        FlatComboBox1.Items.Add("POSITIVO")
        FlatComboBox1.Items.Add("NEGATIVO")
        FlatComboBox1.Items.Add("POS. Y NEG.")
        FlatComboBox1.Items.Add("CERO")
    End Sub
    ''' <summary>
    ''' The radio buttons are tested in a fixed order and the first checked one wins; if none is
    ''' checked, orden stays empty. The report receives the description labels, not the typed codes,
    ''' for the supplier, product and branch ranges, along with condicion, orden and EmpCodigo.
    ''' </summary>
    Private Sub infRangoProveedor()
        orden = ""
        If FlatRadioButton4.Checked = True Then
            orden = "PROVEEDOR"
        ElseIf FlatRadioButton5.Checked = True Then
            orden = "RUC"
        ElseIf FlatRadioButton6.Checked = True Then
            orden = "CODIGOBARRA"
        ElseIf RadioButton1.Checked = True Then
            orden = "NUMSUCURSAL"
        End If

        Ver = New VerInformes
        reporte = New Reportes.infRangoPrvPrd
        reporte.SetDataSource(informe.InfProveedorProducto(Label6.Text, Label10.Text, Label8.Text, Label7.Text, condicion, orden, Label11.Text, Label9.Text, EmpCodigo))
        ' The viewer is opened maximized and without the group tree, and its ReportSource is set
        ' before Show.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    Private Sub txtProdH_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProdH.TextChanged

    End Sub
    ''' <summary>
    ''' Product boxes are resolved against PRODUCTOS by CODIGOBARRA, and the descriptions go into
    ''' Label8 (from) and Label7 (to).
    ''' </summary>
    Private Sub txtProdD_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProdD.Validated
        Mensaje(funcion.descripcion_rango(Me.txtProdD, Me.Label8, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    Private Sub txtProdH_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProdH.Validated
        Mensaje(funcion.descripcion_rango(Me.txtProdH, Me.Label7, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub
    ''' <summary>
    ''' Same key handling as the supplier boxes, but '*' opens a product lookup and Enter moves to
    ''' txtProdH.
    ''' </summary>
    Private Sub txtProdD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProdD.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtProdH.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                txtProdD.Tag = Campo_clave_tablas
                txtProdD.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtSucD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucD.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves on from the product range to the branch range.
    ''' </summary>
    Private Sub txtProdH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProdH.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtSucD.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                txtProdH.Tag = Campo_clave_tablas
                txtProdH.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtSucH_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucH.TextChanged

    End Sub
    ''' <summary>
    ''' Branch descriptions come from SUCURSAL by NUMSUCURSAL and go into Label11 (from) and Label9
    ''' (to).
    ''' </summary>
    Private Sub txtSucD_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucD.Validated
        Mensaje(funcion.descripcion_rango(Me.txtSucD, Me.Label11, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' This is the last box in the Enter chain. Enter focuses cmdMostrar, so a further Enter
    ''' presses that button and runs the report.
    ''' </summary>
    Private Sub txtSucH_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucH.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                txtSucH.Tag = Campo_clave_tablas
                txtSucH.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtSucH_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucH.Validated
        Mensaje(funcion.descripcion_rango(Me.txtSucH, Me.Label9, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' The branch lookup writes into txtSucD and Label11, and Enter moves to txtSucH.
    ''' </summary>
    Private Sub txtSucD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSucD.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then txtSucH.Focus()
        End If
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not (Campo_clave_tablas = 0) Then
                txtSucD.Tag = Campo_clave_tablas
                txtSucD.Text = Campo_numero_tablas
                Label11.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace

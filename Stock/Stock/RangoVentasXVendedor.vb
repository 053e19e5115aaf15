' Collects from/to ranges for branch, seller, client, product, route, date and currency, plus one
' of three summary layouts, turns the filled ranges into a SQL condition and opens the chosen
' report in a separate viewer form. _Load runs Texto, Limpiar and Configuraciones, which restores
' window state and gradient colors from ElriVo.xml; the Closing handler writes them back. Each
' range box filters keys against StringCadena, moves focus on Enter and arrows, opens a lookup on
' code 42 and refreshes its description label when validated. Mostrar runs Validaciones, then
' ArmarCondicion, which leaves its text in condicion for InfVentasxVendedor to read.
Imports funcion
Imports System.IO
Imports System.Xml
Imports System.Reflection
Imports System.Reflection.Assembly
Namespace Stock
Partial Public Class RangoVentasXVendedor
    Inherits System.Windows.Forms.Form
    Private i As Integer
    ''' <summary>
    ''' Filter text rebuilt from empty on every ArmarCondicion call and read by InfVentasxVendedor;
    ''' each clause it holds starts with "AND ", and it stays empty when no range box is filled.
    ''' </summary>
    Private condicion As String
    Private orden As String
    ''' <summary>
    ''' Color1 and Color2 keep the names of the current gradient colors, updated by ColorChanged, so
    ''' the Closing handler can store them under the form name plus Color1 or Color2.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    ''' <summary>
    ''' Instance used by Limpiar for its Descripcion_Tabla lookups of the user's own branch; the
    ''' other lookups in this form go through Buscar_Tabla and funcion.descripcion_rango instead.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Handles both color pickers. Color.Name yields a known color's name such as "Red", or the
    ''' ARGB value in hex for a color without a name, and that string is what Configuraciones later
    ''' hands to AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Window needs to be redrawn because a color has changed
        Refresh()
        ' Saves value in private members to save them in Setting in case window is closed
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor at the top-left
    ''' corner to BottomRightColor at the bottom-right, in place of the default plain background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' This function perform the gradient coloring
        Dim brushe As System.Drawing.Brush = Nothing
        Try
            ' LinearGradientBrush throws for a rectangle with zero width or height, as when the
            ' form is minimized; the empty Catch then skips painting for that pass instead of
            ' letting the paint fail.
            brushe = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brushe, Me.ClientRectangle)
        Catch
        Finally
            ' brushe is still Nothing when the constructor threw, hence the check; otherwise the
            ' GDI+ brush is released on every paint, whether the fill succeeded or not.
            If Not brushe Is Nothing Then brushe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is stretched across ClientRectangle, so its look depends on the full size;
    ''' Refresh repaints the entire area after a resize instead of only the newly exposed strip,
    ''' which would otherwise sit next to a gradient drawn at the old size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. The file and its
    ''' configuration/Usuario element must exist. Only add entries keyed by the form name, or by the
    ''' form name followed by Color1 or Color2, are used; all others are ignored.
    ''' </summary>
    Private Sub Configuraciones()
        Dim MyAssembly As System.Reflection.Assembly
        Dim strPathName As String
        MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strPathName = MyAssembly.Location
        Dim Direccion As String
        Direccion = strPathName
        Direccion = System.IO.Path.GetDirectoryName(strPathName)
        ' The settings file is ElriVo.xml in the folder of the running assembly; the Closing
        ' handler builds the same path again, so both read and write one file.
        Dim File As New System.IO.FileInfo(Direccion + "\ElriVo.xml")
        Dim doc As New XmlDocument
        ' Abre el archivo XML
        doc.Load(File.FullName)
        ' Obtiene el documento XML (para poder luego cambiarlo)
        Dim xNode As XmlNode
        ' The XmlElement indexer returns the first child element with the given name, or Nothing
        ' when there is none, in which case the For Each fails. Comments and other child nodes are
        ' visited too, which is why the Name test follows.
        For Each xNode In doc("configuration")("Usuario")
            If xNode.Name = "add" Then
                ' GetNamedItem returns Nothing when the attribute is absent, so every add element
                ' under Usuario needs both key and value attributes or reading Value throws. With
                ' a form named F, the three keys matched are F, FColor1 and FColor2.
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact value "1" maximizes; "0", an empty string or anything else
                    ' leaves the window Normal. If a key appears twice, the later entry wins,
                    ' since each match overwrites the earlier one.
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' The stored string, a Color.Name value written at closing, is passed to
                    ' AColor to rebuild the picker color.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: reloads ElriVo.xml, walks the same add entries under
    ''' configuration/Usuario, overwrites only the values whose keys match this form, then saves the
    ''' document over the same file. It never adds elements, so a key missing from the file is
    ''' simply not stored. No load or save exception is caught here.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim MyAssembly As System.Reflection.Assembly
        Dim strPathName As String
        MyAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strPathName = MyAssembly.Location
        Dim Direccion As String
        Direccion = strPathName
        Direccion = System.IO.Path.GetDirectoryName(strPathName)
        Dim File As New System.IO.FileInfo(Direccion + "\ElriVo.xml")
        Dim doc As New XmlDocument
        ' Abre el archivo XML
        doc.Load(File.FullName)
        ' Obtiene el documento XML (para poder luego cambiarlo)
        Dim xNode As XmlNode
        For Each xNode In doc("configuration")("Usuario")
            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized writes "1"; a form closed while Minimized stores "0", so
                    ' Configuraciones reopens it Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Writes the names captured by ColorChanged; these fields hold values only
                    ' once that handler has run during this session.
                    xNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file, so every other entry in the document is written back as it
        ' was read, alongside this form's updated values.
        doc.Save(File.FullName)
    End Sub
    ''' <summary>
    ''' Attached to the form's own KeyPress in Texto, not through Handles. Escape arrives as
    ''' character code 27, the same value as Keys.Escape, so comparing the Short with the enum
    ''' works; the handler only sees keys that reach the form's KeyPress event.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets the screen to its defaults. SucCodigoPertenece equal to the text "NULL" means no
    ''' fixed branch: both branch boxes are emptied and keep whatever ReadOnly state they had.
    ''' Otherwise both are set to that branch, locked read-only, and focus goes to the first route
    ''' box.
    ''' </summary>
    Private Sub Limpiar()
        If SucCodigoPertenece = "NULL" Then
            txtNumSucursalDesde.Text = ""
            txtNumSucursalHasta.Text = ""
            txtNumSucursalDesde.Focus()
            lblDescripSucursalDesde.Text = ""
            lblDescripSucursalHasta.Text = ""
        Else
            ' Descripcion_Tabla is called first with the branch code to get its NUMSUCURSAL, then
            ' with that number to get DESSUCURSAL, both within EmpCodigo; the code goes in Tag and
            ' the number in Text, as the lookup dialog does.
            txtNumSucursalDesde.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigoPertenece, EmpCodigo)
            txtNumSucursalDesde.Tag = SucCodigoPertenece
            ' From and to carry the same branch, so the range covers only that one branch and the
            ' ordering check in Validaciones passes.
            txtNumSucursalHasta.Text = txtNumSucursalDesde.Text
            txtNumSucursalHasta.Tag = txtNumSucursalDesde.Tag
            lblDescripSucursalDesde.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", txtNumSucursalDesde.Text, EmpCodigo)
            lblDescripSucursalHasta.Text = lblDescripSucursalDesde.Text
            txtNumSucursalDesde.ReadOnly = True
            txtNumSucursalHasta.ReadOnly = True
            TextBox3.Focus()
        End If

        ' The remaining ranges are emptied; only Text and the labels are reset, and Tag values
        ' from earlier lookups stay as they were.
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label31.Text = ""
        Label28.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label22.Text = ""
        Label24.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        Label16.Text = ""
        Label10.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox21.Text = ""
        TextBox22.Text = ""
        Label47.Text = ""
        Label50.Text = ""
        ' The dates are built from year, month and day, giving the first and last day of the
        ' current month under any culture. For a 30-day month
        ' DaysInMonth returns 30, giving the 1st to the 30th. Both defaults fall in one year, so
        ' they pass Validaciones.
        Fecha1.Text = New Date(Now.Year, Now.Month, 1).ToShortDateString
        Fecha2.Text = New Date(Now.Year, Now.Month, DateTime.DaysInMonth(Now.Year, Now.Month)).ToShortDateString
        ' The products summary is the selected layout after every clear.
        FlatRadioButton8.Checked = True
    End Sub
    ''' <summary>
    ''' Sets visible captions and tooltips at run time, then attaches Salir; since AddHandler is
    ''' never undone, this has to run once per form instance, which _Load does.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label21.Text = "Desde Vendedor"
        Label23.Text = "Hasta Vendedor"
        Label8.Text = "Desde Cliente"
        Label6.Text = "Hasta Cliente"
        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde Ruta"
        Label7.Text = "Hasta Ruta"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        Label48.Text = "Desde Moneda"
        Label46.Text = "Hasta Moneda"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")

        GroupBox4.Text = "Mostrar Informe"
        FlatRadioButton8.Text = "Resumen Productos"
        FlatRadioButton9.Text = "Resumen Clientes"
        FlatRadioButton10.Text = "Resumen Facturas"

        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Startup order: Texto and Limpiar fill captions and defaults, AsignarEventos receives the
    ''' whole form, and Configuraciones runs last so the stored window state and colors replace the
    ''' designer values. An exception from Configuraciones, such as a missing settings file, ends
    ''' Load there.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)

        Configuraciones()
        txtNumSucursalDesde.Focus()
    End Sub
    ''' <summary>
    ''' Validaciones stops at the first bad range and focuses it; ArmarCondicion has to run before
    ''' InfVentasxVendedor because the report call reads the condicion field it has just rebuilt.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            InfVentasxVendedor()
        End If
    End Sub

    ''' <summary>
    ''' Same reset as at load; the stored window state and colors are not reread.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    ''' <summary>
    ''' Shared pattern for the range boxes: InStr returns 0 when the typed character is absent from
    ''' StringCadena, and key 0 later marks the press as handled so the character is dropped. Enter
    ''' moves focus to the next box in the same order the arrow keys use; character code 42 opens a
    ''' lookup instead of being typed.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalDesde.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = System.Windows.Forms.Keys.Enter Then txtNumSucursalHasta.Focus()
            ' The ReadOnly test keeps a branch fixed by Limpiar from being replaced through the
            ' lookup. Buscar_Tabla reports its choice through Campo_clave_tablas,
            ' Campo_numero_tablas and Campo_descripcion_tablas; a key of "0" means nothing was
            ' picked, and the box keeps its contents.
            If key = 42 And txtNumSucursalDesde.ReadOnly = False Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    txtNumSucursalDesde.Tag = Campo_clave_tablas
                    txtNumSucursalDesde.Text = Campo_numero_tablas
                    lblDescripSucursalDesde.Text = Campo_descripcion_tablas
                End If
                ' Setting key to 0 stops code 42 itself from being typed into the box, whether or
                ' not a row was chosen.
                key = 0
            End If
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub txtNumSucursalHasta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumSucursalHasta.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            ' Enter on the last branch box moves to the first seller box, TextBox11.
            If key = System.Windows.Forms.Keys.Enter Then TextBox11.Focus()
            If key = 42 And txtNumSucursalHasta.ReadOnly = False Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    txtNumSucursalHasta.Tag = Campo_clave_tablas
                    txtNumSucursalHasta.Text = Campo_numero_tablas
                    lblDescripSucursalHasta.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = System.Windows.Forms.Keys.Enter Then TextBox12.Focus()
            If key = 42 Then
                ' Seller boxes have no ReadOnly test, so the lookup always opens.
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox11.Tag = Campo_clave_tablas
                    TextBox11.Text = Campo_numero_tablas
                    Label22.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = System.Windows.Forms.Keys.Enter Then TextBox13.Focus()
            If key = 42 Then
                Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox12.Tag = Campo_clave_tablas
                    TextBox12.Text = Campo_numero_tablas
                    Label24.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = System.Windows.Forms.Keys.Enter Then TextBox14.Focus()
            If key = 42 Then
                ' For clients the description column is an expression joining trimmed surname and
                ' name with one space, so surname "A  " and name "B" show as "A B".
                Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox13.Tag = Campo_clave_tablas
                    TextBox13.Text = Campo_numero_tablas
                    Label16.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = System.Windows.Forms.Keys.Enter Then TextBox1.Focus()
            If key = 42 Then
                Buscar_Tabla("CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox14.Tag = Campo_clave_tablas
                    TextBox14.Text = Campo_numero_tablas
                    Label10.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Here the code 42 test sits after the filter; a character outside StringCadena already has
    ''' key 0, so the outcome matches the other boxes.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = System.Windows.Forms.Keys.Enter Then TextBox2.Focus()
        End If
        If key = 42 Then
            ' Product lookups show two extra columns, CODIGOORIGINAL and the entry date formatted
            ' by SQL Server CONVERT style 103 (day/month/year). The box receives CODIGOBARRA, so
            ' the product range is a range of barcodes, matching the P.CODIGOBARRA clauses in
            ' ArmarCondicion.
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            ' Campo_clave_tablas is compared with the number 0 here rather than the string "0"
            ' used in the other boxes, relying on Visual Basic's implicit conversion.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = System.Windows.Forms.Keys.Enter Then TextBox3.Focus()
        End If
        If key = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = System.Windows.Forms.Keys.Enter Then TextBox4.Focus()
        End If
        If key = 42 Then
            ' Route lookup; the chosen NUMRUTA goes into the box and feeds the R.NUMRUTA clauses.
            Buscar_Tabla("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Rutas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = System.Windows.Forms.Keys.Enter Then Fecha1.Focus()
        End If
        If key = 42 Then
            Buscar_Tabla("RUTAS", "DESRUTA", "CODRUTA", "NUMRUTA", "Buscar Rutas", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Date boxes skip the StringCadena filter, so every character reaches the control; Enter goes
    ''' to Fecha2 and code 42 shows the control's own Mensaje text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then Fecha2.Focus()
        If key = 42 Then Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then TextBox21.Focus()
        If key = 42 Then Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = System.Windows.Forms.Keys.Enter Then TextBox22.Focus()
            If key = 42 Then
                ' Currency lookup; the chosen NUMMONEDA feeds the MO.NUMMONEDA clauses.
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox21.Tag = Campo_clave_tablas
                    TextBox21.Text = Campo_numero_tablas
                    Label47.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox22_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox22.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            ' Enter on the last range box leaves the ring and moves to the Mostrar button.
            If key = System.Windows.Forms.Keys.Enter Then cmdMostrar.Focus()
            If key = 42 Then
                Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox22.Tag = Campo_clave_tablas
                    TextBox22.Text = Campo_numero_tablas
                    Label50.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Up and Down arrows walk one ring through all fourteen boxes: branch, seller, client,
    ''' product, route, date and currency, each from then to. Setting Handled stops the box from
    ''' acting on the arrow itself.
    ''' </summary>
    Private Sub txtNumSucursalDesde_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalDesde.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox22.Focus() : e.Handled = True
            Case Keys.Down : txtNumSucursalHasta.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub txtNumSucursalHasta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNumSucursalHasta.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtNumSucursalDesde.Focus() : e.Handled = True
            Case Keys.Down : TextBox11.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : txtNumSucursalHasta.Focus() : e.Handled = True
            Case Keys.Down : TextBox12.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox11.Focus() : e.Handled = True
            Case Keys.Down : TextBox13.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox12.Focus() : e.Handled = True
            Case Keys.Down : TextBox14.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox13.Focus() : e.Handled = True
            Case Keys.Down : TextBox1.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox14.Focus() : e.Handled = True
            Case Keys.Down : TextBox2.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox1.Focus() : e.Handled = True
            Case Keys.Down : TextBox3.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox2.Focus() : e.Handled = True
            Case Keys.Down : TextBox4.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox3.Focus() : e.Handled = True
            Case Keys.Down : Fecha1.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox4.Focus() : e.Handled = True
            Case Keys.Down : Fecha2.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha1.Focus() : e.Handled = True
            Case Keys.Down : TextBox21.Focus() : e.Handled = True
        End Select
    End Sub
    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : Fecha2.Focus() : e.Handled = True
            Case Keys.Down : TextBox22.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down on the last currency box wraps to the first branch box, and Up on the first branch box
    ''' wraps here, closing the ring.
    ''' </summary>
    Private Sub TextBox22_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox22.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : TextBox21.Focus() : e.Handled = True
            Case Keys.Down : txtNumSucursalDesde.Focus() : e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Runs after focus leaves the box and validation succeeds. descripcion_rango gets the box, its
    ''' label, the number column, the table, the description column and EmpCodigo; the text it
    ''' returns is passed to Mensaje. The handlers below follow the same pattern.
    ''' </summary>
    Private Sub txtNumSucursalDesde_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalDesde.Validated
        Dim key As String
        key = funcion.descripcion_rango(txtNumSucursalDesde, lblDescripSucursalDesde, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Mensaje(key)
    End Sub
    Private Sub txtNumSucursalHasta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumSucursalHasta.Validated
        Dim key As String
        key = funcion.descripcion_rango(txtNumSucursalHasta, lblDescripSucursalHasta, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Mensaje(key)
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Dim key As String
        key = funcion.descripcion_rango(TextBox11, Label22, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo)
        Mensaje(key)
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Dim key As String
        key = funcion.descripcion_rango(TextBox12, Label24, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo)
        Mensaje(key)
    End Sub
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Dim key As String
        ' Uses the same client description expression as the lookup, so the label reads alike
        ' however the box was filled.
        key = funcion.descripcion_rango(TextBox13, Label16, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo)
        Mensaje(key)
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Dim key As String
        key = funcion.descripcion_rango(TextBox14, Label10, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo)
        Mensaje(key)
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim key As String
        ' Products are matched on CODIGOBARRA, as in the lookup.
        key = funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
        Mensaje(key)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim key As String
        key = funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
        Mensaje(key)
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim key As String
        key = funcion.descripcion_rango(TextBox3, Label31, "NUMRUTA", "RUTAS", "DESRUTA", EmpCodigo)
        Mensaje(key)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim key As String
        key = funcion.descripcion_rango(TextBox4, Label28, "NUMRUTA", "RUTAS", "DESRUTA", EmpCodigo)
        Mensaje(key)
    End Sub
    ''' <summary>
    ''' Date boxes show the control's Mensaje text on leaving instead of looking up a description.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        Dim key As String
        key = funcion.descripcion_rango(TextBox21, Label47, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo)
        Mensaje(key)
    End Sub
    Private Sub TextBox22_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.Validated
        Dim key As String
        key = funcion.descripcion_rango(TextBox22, Label50, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo)
        Mensaje(key)
    End Sub
    ''' <summary>
    ''' Returns False at the first failing check, after showing a message and moving focus, and True
    ''' when all checks pass. Each range is checked only when both ends are filled, so a one-sided
    ''' range always passes. Order: branch, route, product, seller, client, currency, then dates.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If (txtNumSucursalDesde.Text.Length <> 0) And (txtNumSucursalHasta.Text.Length <> 0) Then
            ' The ends are compared as strings, character by character, not as numbers: with "005"
            ' and "012" the first characters tie and "0" sorts before "1", so the range passes.
            ' The branch error focuses the from box; the other ranges focus their to box.
            If txtNumSucursalHasta.Text < txtNumSucursalDesde.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                txtNumSucursalDesde.Focus()
                Return False
            End If
        End If

        If (TextBox3.Text.Length <> 0) And (TextBox4.Text.Length <> 0) Then
            If TextBox4.Text < TextBox3.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If

        If (TextBox1.Text.Length <> 0) And (TextBox2.Text.Length <> 0) Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If

        If (TextBox11.Text.Length <> 0) And (TextBox12.Text.Length <> 0) Then
            If TextBox12.Text < TextBox11.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox12.Focus()
                Return False
            End If
        End If

        If (TextBox13.Text.Length <> 0) And (TextBox14.Text.Length <> 0) Then
            If TextBox14.Text < TextBox13.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox14.Focus()
                Return False
            End If
        End If

        If (TextBox21.Text.Length <> 0) And (TextBox22.Text.Length <> 0) Then
            If TextBox22.Text < TextBox21.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox22.Focus()
                Return False
            End If
        End If
        ' An empty FechaCadena means that date was left blank; when both are filled, the ordering
        ' test uses FechaDate.
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing) : Fecha2.Focus() : Return False
            End If
        End If
        ' The rule is same calendar year, not a span of 365 days: 1 January to 31 December of one
        ' year passes, while 31 December to 1 January of the next year fails though only a day
        ' apart.
        If (Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "") Then
            If Not (Fecha1.FechaDate.Year = Fecha2.FechaDate.Year) Then
                Mensaje("El rango máximo entre fechas debe ser de un año", Nothing) : Fecha2.Focus() : Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Doubling quotes keeps a value inside its literal: A'B becomes 'A''B' once wrapped, which the
    ''' database reads back as A'B.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        ' Duplica las comillas simples para usar el valor dentro de un literal SQL
        Return Replace(valor, "'", "''")
    End Function
    ''' <summary>
    ''' Rebuilds condicion from scratch. For each range, both ends give &gt;= and &lt;=, only from
    ''' gives &gt;=, only to gives &lt;=, and neither adds nothing; sellers 3 to empty give "AND
    ''' VE.NUMVENDEDOR &gt;= '3'". Dates are not included and travel separately. The prefixes P, R,
    ''' S, VE, CL and MO are table aliases that the query receiving this text has to define.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If (TextBox1.Text.Length <> 0) And (TextBox2.Text.Length <> 0) Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox1.Text) & "' AND P.CODIGOBARRA <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        If (TextBox1.Text.Length <> 0) And (TextBox2.Text.Length = 0) Then
            condicion = condicion & "AND P.CODIGOBARRA >= '" & TextoSql(TextBox1.Text) & "'"
        End If
        If (TextBox1.Text.Length = 0) And (TextBox2.Text.Length <> 0) Then
            condicion = condicion & "AND P.CODIGOBARRA <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        If (TextBox3.Text.Length <> 0) And (TextBox4.Text.Length <> 0) Then
            condicion = condicion & "AND R.NUMRUTA >= '" & TextoSql(TextBox3.Text) & "' AND R.NUMRUTA <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        If (TextBox3.Text.Length <> 0) And (TextBox4.Text.Length = 0) Then
            condicion = condicion & "AND R.NUMRUTA >= '" & TextoSql(TextBox3.Text) & "'"
        End If
        If (TextBox3.Text.Length = 0) And (TextBox4.Text.Length <> 0) Then
            condicion = condicion & "AND R.NUMRUTA <= '" & TextoSql(TextBox4.Text) & "' "
        End If

        If (txtNumSucursalDesde.Text.Length <> 0) And (txtNumSucursalHasta.Text.Length <> 0) Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & TextoSql(txtNumSucursalDesde.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(txtNumSucursalHasta.Text) & "' "
        End If
        If (txtNumSucursalDesde.Text.Length <> 0) And (txtNumSucursalHasta.Text.Length = 0) Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & TextoSql(txtNumSucursalDesde.Text) & "'"
        End If
        If (txtNumSucursalDesde.Text.Length = 0) And (txtNumSucursalHasta.Text.Length <> 0) Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & TextoSql(txtNumSucursalHasta.Text) & "' "
        End If


        If (TextBox11.Text.Length <> 0) And (TextBox12.Text.Length <> 0) Then
            condicion = condicion & "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox11.Text) & "' AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox12.Text) & "' "
        End If
        If (TextBox11.Text.Length <> 0) And (TextBox12.Text.Length = 0) Then
            condicion = condicion & "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox11.Text) & "'"
        End If
        If (TextBox11.Text.Length = 0) And (TextBox12.Text.Length <> 0) Then
            condicion = condicion & "AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox12.Text) & "' "
        End If
        If (TextBox13.Text.Length <> 0) And (TextBox14.Text.Length <> 0) Then
            condicion = condicion & "AND CL.NUMCLIENTE >= '" & TextoSql(TextBox13.Text) & "' AND CL.NUMCLIENTE <= '" & TextoSql(TextBox14.Text) & "' "
        End If
        If (TextBox13.Text.Length <> 0) And (TextBox14.Text.Length = 0) Then
            condicion = condicion & "AND CL.NUMCLIENTE >= '" & TextoSql(TextBox13.Text) & "'"
        End If
        If (TextBox13.Text.Length = 0) And (TextBox14.Text.Length <> 0) Then
            condicion = condicion & "AND CL.NUMCLIENTE <= '" & TextoSql(TextBox14.Text) & "' "
        End If

        If (TextBox21.Text.Length <> 0) And (TextBox22.Text.Length <> 0) Then
            condicion = condicion & "AND MO.NUMMONEDA >= '" & TextoSql(TextBox21.Text) & "' AND MO.NUMMONEDA <= '" & TextoSql(TextBox22.Text) & "' "
        End If
        If (TextBox21.Text.Length <> 0) And (TextBox22.Text.Length = 0) Then
            condicion = condicion & "AND MO.NUMMONEDA >= '" & TextoSql(TextBox21.Text) & "'"
        End If
        If (TextBox21.Text.Length = 0) And (TextBox22.Text.Length <> 0) Then
            condicion = condicion & "AND MO.NUMMONEDA <= '" & TextoSql(TextBox22.Text) & "' "
        End If

    End Sub
    ''' <summary>
    ''' Builds the report chosen by the radio buttons and shows it. A new Ver form is created on
    ''' each call and shown non-modally, so several reports can stay open at once. blnResumido and
    ''' bytTipoInforme are fixed at 0 and 1 for this screen.
    ''' </summary>
    Private Sub InfVentasxVendedor()
        Dim blnResumido As Byte = 0
        Dim bytTipoInforme As Byte = 1
        Ver = New VerInformes
        If FlatRadioButton8.Checked Then
            reporte = New Reportes.InfRangoVendedorProductos
        ElseIf FlatRadioButton9.Checked Then
            reporte = New Reportes.infRangoVendedorClientes
        ElseIf FlatRadioButton10.Checked Then
            reporte = New Reportes.infRangoVendedorClientesRe
        End If
        ' informe.InfVentasxVendedorResumen gets the description labels of every range, the date
        ' strings, the condicion text and shared values such as CANDECIMALESCANTIDAD and MONEDA1,
        ' with empty strings in the slots this screen does not fill; its result becomes the
        ' report's data source.
        reporte.SetDataSource(informe.InfVentasxVendedorResumen(lblDescripSucursalDesde.Text, lblDescripSucursalHasta.Text, Label22.Text, Label24.Text, Label16.Text, Label10.Text, Label2.Text, Label4.Text, PRODUCTO1, Label31.Text, Label28.Text, PRODUCTO2, "", "", PRODUCTO3, "", "", "", "", "", "", "", "", Fecha1.FechaCadena, Fecha2.FechaCadena, Label47.Text, Label50.Text, CANDECIMALESCANTIDAD, condicion, blnResumido, bytTipoInforme, MONEDA1))

        ' Hides the group tree panel and maximizes the viewer before showing it.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace

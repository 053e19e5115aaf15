' Drives a filter screen for a valued stock report of purchases: the user fills from/to ranges for
' branch, product, three product groupings, unit, account, category, subcategory and brand, plus
' currency, a purchase date span and print options, then cmdMostrar runs Validaciones and, only
' when it passes, ArmarCondicion followed by infStockValorizado. Each range box handled here
' accepts only characters found in StringCadena, moves focus on Enter and opens
' MdBuscador.Buscar_Tabla on '*', copying the chosen row's key into Tag, number into Text and
' description into a neighbouring label. Window state and the two gradient colours persist per
' form in ElriVo.xml beside the executing assembly: Configuraciones reads them at load,
' ColorChanged keeps Color1 and Color2 current, and _Closing writes them back.
#Region "Imports"

Imports MetroFramework
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports Reportes
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Text

#End Region

Namespace Stock
Partial Public Class StockValorizadoCompras
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Refresh repaints at once, since OnPaintBackground builds the gradient from these two
    ''' pickers. The colour names go into Color1 and Color2, which _Closing saves to ElriVo.xml and
    ''' Configuraciones turns back into colours with Color.FromName; within this form these are the
    ''' only assignments to Color1 and Color2.
    ''' </summary>
    Private Sub ColorChanged(sender As Object, e As EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background fill with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the whole client area. The empty Catch drops any failure while
    ''' building or filling, for instance a brush over an empty client rectangle, so painting just
    ''' leaves the background as it is; Finally disposes the brush whenever one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As System.Drawing.Brush = Nothing
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            If brush IsNot Nothing Then brush.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so a resize changes every pixel of it;
    ''' Refresh forces a full repaint instead of painting only the newly exposed strip, which would
    ''' leave bands from the old size.
    ''' </summary>
    Private Sub _Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. XmlDocument.Load throws if the
    ''' file is missing or is not valid XML.
    ''' </summary>
    Private Sub Configuraciones()
        Dim oXmlAssembly As System.Reflection.Assembly
        Dim xmlConfig As XmlDocument
        Dim strLocation As String
        Dim strDirectory As String
        oXmlAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strLocation = oXmlAssembly.Location
        strDirectory = strLocation
        ' Only the folder is kept; the assembly's own file name is dropped here.
        strDirectory = System.IO.Path.GetDirectoryName(strLocation)
        Dim objArchivoXml As New System.IO.FileInfo(strDirectory & "\ElriVo.xml")
        xmlConfig = New XmlDocument
        xmlConfig.Load(objArchivoXml.FullName)
        Dim oNode As XmlNode
        ' Walks the children of configuration/Usuario. If either element is absent, Item returns
        ' Nothing and the loop throws, so a file without that section makes loading fail.
        For Each oNode In xmlConfig.Item("configuration").Item("Usuario")
            ' Non-"add" children such as comments are skipped; an "add" lacking a key or value
            ' attribute makes GetNamedItem return Nothing and the .Value access throw.
            If oNode.Name = "add" Then
                ' The entry whose key equals the form's Name holds window state: "1" maximizes,
                ' any other value, including "0" or empty, gives a normal window.
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If oNode.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Colour keys are the form Name with "Color1" or "Color2" appended; for a form
                ' named Abc, the keys are AbcColor1 and AbcColor2.
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = System.Drawing.Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(oNode.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>Closing validates at most the box that has the focus, as Windows does (Mono's Validate checks none), not every box of the screen as Mono's close does: a box the user never left shows no message.</summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return Validate()
    End Function

    ''' <summary>
    ''' Only keys already present in the file are updated. Nothing is added, so a form with no
    ''' entries in ElriVo.xml keeps no state between sessions.
    ''' </summary>
    Private Sub _Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim oXmlAssembly As System.Reflection.Assembly
        Dim xmlConfig As XmlDocument
        Dim strLocation As String
        Dim strDirectory As String
        oXmlAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        strLocation = oXmlAssembly.Location
        strDirectory = strLocation
        strDirectory = System.IO.Path.GetDirectoryName(strLocation)
        Dim objArchivoXml As New System.IO.FileInfo(strDirectory & "\ElriVo.xml")
        xmlConfig = New XmlDocument
        xmlConfig.Load(objArchivoXml.FullName)
        Dim oNode As XmlNode
        ' Same lookup as Configuraciones, so a missing section or attribute throws here too,
        ' during closing.
        For Each oNode In xmlConfig.Item("configuration").Item("Usuario")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only Maximized stores "1"; a minimized or normal window stores "0", so a
                    ' form closed while minimized reopens normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        oNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        oNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    ' Color1 and Color2 are written as they stand; in a session where ColorChanged
                    ' never ran, whatever those variables already held is written.
                    oNode.Attributes.GetNamedItem("value").Value = Color1
                End If
                If oNode.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    oNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole file, including the entries of other forms, which were read and
        ' left unchanged above.
        xmlConfig.Save(objArchivoXml.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; character 27 is Escape, which closes the form and
    ''' so runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyA As Short
        KeyA = Asc(e.KeyChar)
        If KeyA = 27 Then
            Me.Close()
        End If
    End Sub

#Region "Metodos Privados"
    ''' <summary>
    ''' Restores every filter to its starting state; it runs at load and from cmdLimpiar.
    ''' </summary>
    Private Sub Limpiar()


        TextBox1.Text = ""
        TextBox2.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label10.Text = ""
        Label12.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        Label14.Text = ""
        Label16.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        TextBox19.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label24.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        Label26.Text = ""
        Label28.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        TextBox16.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        Label36.Text = ""
        Label37.Text = ""
        Label40.Text = ""
        Label42.Text = ""
        Label43.Text = ""
        Label44.Text = ""
        rbCostoPP.Checked = True
        txtFechaCompraDesde.ResetText()
        ' The default purchase span is the last six months up to today, in the current culture's
        ' short date format; AddMonths clamps the day, so from 31 August the start date becomes
        ' the last day of February.
        txtFechaCompraDesde.Text = Now.AddMonths(-6).ToShortDateString
        txtFechaCompraHasta.ResetText()
        txtFechaCompraHasta.Text = Now.ToShortDateString
        TxtConta1.Reset = True
        TxtConta2.Reset = True
        ' Any exception from cargarcombobox or from selecting index 0, for example on an empty
        ' combo, is swallowed so the remaining defaults below are still applied.
        Try
            cargarcombobox()


            FlatComboBox3.SelectedIndex = 0
        Catch ex As Exception
        End Try

        ' Defaults, going by the captions Texto gives these controls: title not repeated on every
        ' page, zero-stock items shown, no summary, alphabetical order.
        FlatCheckBox1.Checked = False
        FlatCheckBox2.Checked = True
        FlatCheckBox3.Checked = False
        RadioButton1.Checked = True
        ' TextBox19 was cleared above, so MonedaPredeterminada refills the default currency and
        ' its decimals on every reset.
        MonedaPredeterminada()

        ' Focus starts at the from-branch box, the head of the Enter chain.
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Captions of the three grouping ranges come from PRODUCTO1, PRODUCTO2 and PRODUCTO3 rather
    ''' than fixed text, and the lookup titles of those boxes use the same values.
    ''' </summary>
    Private Sub Texto()
        'R Textos de Formulario
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"

        Label1.Text = "Desde Producto"
        Label3.Text = "Hasta Producto"
        Label5.Text = "Desde " & PRODUCTO1
        Label7.Text = "Hasta " & PRODUCTO1
        Label9.Text = "Desde " & PRODUCTO2
        Label11.Text = "Hasta " & PRODUCTO2
        Label13.Text = "Desde " & PRODUCTO3
        Label15.Text = "Hasta " & PRODUCTO3
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        Label23.Text = "Desde Unidad"
        Label25.Text = "Hasta Unidad"

        Label27.Text = "Desde Cuenta"
        Label29.Text = "Hasta Cuenta"
        Label30.Text = "Desde Categoria"
        Label31.Text = "Hasta Categoria"
        Label32.Text = "Desde Sub Categoria"
        Label33.Text = "Hasta Sub Categoria"
        Label34.Text = "Desde Marca"
        Label35.Text = "Hasta Marca"
        Label45.Text = "Orden"

        FlatCheckBox1.Text = "Título en Todas las Páginas"
        FlatCheckBox2.Text = "Mostrar Stock Cero(0)"
        FlatCheckBox3.Text = "Mostrar Resumen"

        RadioButton1.Text = "Orden Alfabético"
        RadioButton2.Text = "Orden Numerico"

        'R Botones
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        'R ToolTip
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion") 'R Mensaje del Tool Tip
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' Texto is called only from _Load; a second call would attach Salir and Opciones again, so
        ' each key would be handled twice.
        AddHandler Me.KeyPress, AddressOf Salir
        AddHandler Me.KeyDown, AddressOf Opciones
    End Sub
    Private Sub MonedaPredeterminada()
        Try
            Dim Dt_table As New DataTable
            ' Only the first row of the table returned by funcion.Predeterminado is used: its code
            ' goes to TextBox19.Tag, its number to Text and its description to Label21.
            Dt_table = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            ' An empty table makes Rows(0) throw, and the empty Catch swallows it.
            TextBox19.Tag = Dt_table.Rows(0)("CODMONEDA")
            TextBox19.Text = Dt_table.Rows(0)("NUMMONEDA")
            Label21.Text = Dt_table.Rows(0)("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' Because Limpiar cleared TextBox19 first, an empty box here means the lookup failed,
            ' and the user is warned. If the row was read but DecimalMoneda or MonedaCotizacion
            ' threw afterwards, the box is filled and no message appears.
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    Private Sub MonedaCotizacion()

    End Sub
    ''' <summary>
    ''' Sets two separate decimal counts: the amount box follows the company setting from
    ''' funcion.DecimalPrincipal, while canDecimales follows the DECIMALES column of the chosen
    ''' currency, where "0" gives 0 decimals and any other value gives CANDECIMALESIMPORTE. It reads
    ''' TextBox19.Tag, so it must run after MonedaPredeterminada has set that Tag.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(Me.TextBox19.Tag), EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

#End Region

#Region "Eventos"
    ''' <summary>
    ''' Texto first sets captions and key handlers, Limpiar then fills defaults, and Configuraciones
    ''' runs last so the stored window state and colours take effect over anything set earlier.
    ''' </summary>
    Private Sub _Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    Private Sub cmdMostrar_Click(sender As Object, e As EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion and infStockValorizado run only when Validaciones returns True.
        If Validaciones() Then
            ArmarCondicion()
            infStockValorizado()
        End If

    End Sub
    Private Sub cmdLimpiar_Click(sender As Object, e As EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' InStr returns the 1-based position of the typed character in StringCadena, or 0 when it is
    ''' absent; a key not listed there gives 0, KeyAscii becomes 0 and e.Handled keeps it out of the
    ''' box. Enter (13) moves to TextBox10; '*' (42) opens the branch lookup, and only a key other
    ''' than "0" in Campo_clave_tablas fills Tag, Text and Label18. Here the '*' test runs only when
    ''' '*' itself is in StringCadena.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                ' After a lookup the '*' is swallowed, so it never appears in the box.
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same scheme as TextBox9, for the to-branch: Enter moves to TextBox3 and a lookup fills
    ''' Label20.
    ''' </summary>
    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' From-box of the FAMILIA range. Unlike the branch boxes, the '*' test sits after the
    ''' StringCadena check, so a '*' opens the lookup even when StringCadena lacks it; the chosen
    ''' row fills Tag, Text and Label6.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' To-box of the FAMILIA range; Enter moves on to TextBox5 and a lookup fills Label8.
    ''' </summary>
    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' From-box of the LINEA range, titled with PRODUCTO2; Enter goes to TextBox6, the result to
    ''' Label10.
    ''' </summary>
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' To-box of the LINEA range; Enter goes to TextBox7, the result to Label12.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' From-box of the RUBRO range, titled with PRODUCTO3; Enter goes to TextBox8, the result to
    ''' Label14.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' To-box of the RUBRO range; Enter jumps to TextBox13, so the unit and account boxes are not
    ''' part of the Enter chain.
    ''' </summary>
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox13.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3, "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' From-box of the CATEGORIAPRODUCTO range; the result goes to Label36 and Enter moves to
    ''' TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' To-box of the category range; the result goes to Label37 and Enter moves to TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("CATEGORIAPRODUCTO", "DESCATEGORIA", "CODCATEGORIA", "NUMCATEGORIA", "Buscar Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label37.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' From-box of the SUBCATEGORIAPRODUCTO range; the result goes to Label40 and Enter moves to
    ''' TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label40.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' To-box of the subcategory range; the result goes to Label42 and Enter moves to TextBox17.
    ''' </summary>
    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox17.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("SUBCATEGORIAPRODUCTO", "DESSUBCATEGORIA", "CODSUBCATEGORIA", "NUMSUBCATEGORIA", "Buscar Sub Categoria Producto", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label42.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' From-box of the MARCA range; the result goes to Label43 and Enter moves to TextBox18.
    ''' </summary>
    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox18.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            MdBuscador.Buscar_Tabla("MARCA", "DESMARCA", "CODMARCA", "NUMMARCA", "Buscar Marca", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label43.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        ' Setting Handled on a zero code drops the character; any other accepted key, including
        ' Enter, still reaches the box.
        If KeyAscii = 0 Then e.Handled = True
    End Sub
#End Region

End Class
End Namespace

' Windows Forms screen that raises or lowers sale prices in bulk for the products chosen by
' from/to ranges: product code, the FAMILIA, LINEA and RUBRO groupings titled with PRODUCTO1 to
' PRODUCTO3, branch, unit of measure, currency and client type. Each range box accepts only
' characters found in StringCadena, opens a search on '*', moves focus with Enter and the arrow
' keys, and on Validated fills its label through Funcion.descripcion_rango. The Actualizar button
' runs Validaciones, then ArmarCondicion writes the SQL text into the condicion field, and
' ActualizarPrecio hands that text, the direction, the amount-or-percentage choice and the value
' to sentMantenimientoPrecio. The background is a diagonal gradient between two colour pickers,
' whose colours are read from ElriVo.xml on load and written back to it on close.
Imports System.Drawing.Drawing2D
Imports System.Xml

Namespace stock
Partial Public Class ActualizarPrecioVenta
    ''' <summary>
    ''' Does the bulk price update itself. ActualizarPrecio is the only caller in this form and
    ''' judges success by comparing the returned value with True.
    ''' </summary>
    Private sentMantenimientoPrecio As New sentMantenimientoPrecio.sentMantenimientoPrecio()
    ''' <summary>
    ''' Instance used for descripcion_rango in every Validated handler. Colour parsing goes through
    ''' the shared Global.Funcion.Funcion.AColor instead.
    ''' </summary>
    Private Funcion As New Funcion.Funcion()
    ''' <summary>
    ''' SQL fragment rebuilt from scratch by ArmarCondicion on each Actualizar click and read once
    ''' by ActualizarPrecio, so those two calls must run in that order.
    ''' </summary>
    Private condicion As String
    ''' <summary>
    ''' Colour names cached by ColorChanged and written to ElriVo.xml on close.
    ''' </summary>
    Private Color1 As String
    ''' <summary>
    ''' Both names are assigned nowhere but ColorChanged, so _Closing writes whatever was cached
    ''' last, or the fields' initial Nothing if neither picker has raised the event.
    ''' </summary>
    Private Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Both pickers share this handler. Refresh repaints the gradient with the new colour, and the
    ''' names are cached for _Closing, which writes them to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, _
BottomRightColor.ColorChanged
        Me.Refresh()

        ' Color.Name gives a known colour's name, such as Red, or, for any other colour, its ARGB
        ' value as eight hex digits; that text is what gets saved and later passed to AColor.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()

    End Sub
    ''' <summary>
    ''' Replaces the default background painting with a ForwardDiagonal gradient that runs from
    ''' TopLeftColor at the top-left corner to BottomRightColor at the bottom-right, stretched over
    ''' the whole client area. The base method is not called, so the plain BackColor never shows
    ''' underneath.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)

        Dim lgBrush As Brush

        ' An empty client rectangle, as when the form is minimised, makes the LinearGradientBrush
        ' constructor throw; the empty Catch lets that paint pass draw nothing instead of failing.
        Try

            lgBrush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(lgBrush, Me.ClientRectangle)

        Catch
        Finally
            ' Brushes hold GDI+ handles, so the brush is released on every pass. The Nothing check
            ' covers the case where the constructor threw before the variable was assigned.
            If Not (lgBrush Is Nothing) Then lgBrush.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' A resize on its own repaints only the newly exposed strips. Because the gradient depends on
    ''' ClientRectangle, it needs a full Refresh here to be redrawn at the new size without seams.
    ''' </summary>
    Private Sub _Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the gradient colours from ElriVo.xml in the folder of the executing assembly. The
    ''' file must exist and contain configuration/Usuario, or Load throws. Every add child there
    ''' needs a key attribute. Only the two ActualizarPrecioVentaColor keys are used; if one is
    ''' listed twice, the later entry wins. A name Funcion.AColor doesn't know gives a colour with
    ''' all ARGB parts zero.
    ''' </summary>
    Private Sub Configuraciones()
        'Defino un objeto Assembly
        Dim lAssembly As System.Reflection.Assembly

        '******************************************************
        '*Obtengo el Assembly del Form u otro objeto
        lAssembly = System.Reflection.Assembly.GetExecutingAssembly()

        'Defino el archivo de configuración tomando el nombre del ensamblado
        Dim ConfigFile As String = lAssembly.Location
        Dim FileCfg As String

        '*Nombre del archivo de configuración
        FileCfg = ConfigFile
        ' Only the folder is kept. GetDirectoryName returns it without a trailing separator, hence
        ' the leading backslash on the file name: ...\bin\App.exe becomes ...\bin\ElriVo.xml.
        FileCfg = System.IO.Path.GetDirectoryName(ConfigFile)

        Dim ArchivoXml As New System.IO.FileInfo(FileCfg + "\ElriVo.xml")
        Dim leer As New System.Xml.XmlDocument
        leer.Load(ArchivoXml.FullName)

        '*Debemos obtener la colección de todas las entradas que coinciden con el COLORPICKER 

        For Each nodo As XmlNode In leer("configuration")("Usuario")
            ' Comments and any other child nodes under Usuario are skipped; only add elements
            ' carry settings.
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor1" Then
                    ' A missing value attribute on a matching entry throws here, in the same way a
                    ' missing key throws in the test above.
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor2" Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString())
                End If

            End If
        Next
    End Sub


    ''' <summary>
    ''' Writes the cached colour names back into ElriVo.xml each time the form closes. Only the
    ''' values of the two ActualizarPrecioVentaColor entries are replaced, and the whole document is
    ''' then saved, so every other key survives. If neither key exists, nothing is added. A missing
    ''' file or a failed save throws out of the Closing event.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim lAssembly As System.Reflection.Assembly

        '******************************************************
        '*Obtengo el Assembly del Form u otro objeto
        lAssembly = System.Reflection.Assembly.GetExecutingAssembly()

        'Defino el archivo de configuración tomando el nombre del ensamblado
        Dim ConfigFile As String = lAssembly.Location
        Dim FileCfg As String

        '*Nombre del archivo de configuración
        FileCfg = ConfigFile
        ' Same folder rule as in Configuraciones, so reading and writing always address one and
        ' the same file.
        FileCfg = System.IO.Path.GetDirectoryName(ConfigFile)

        Dim ArchivoXml As New System.IO.FileInfo(FileCfg + "\ElriVo.xml")
        Dim doc As New System.Xml.XmlDocument
        ' The file is loaded fresh instead of reusing the document Configuraciones read, so
        ' changes made to other entries while the form was open are kept.
        doc.Load(ArchivoXml.FullName)

        '*Debemos obtener la colección de todas las entradas que coinciden con el COLORPICKER
        For Each nodo As XmlNode In doc("configuration")("Usuario")
            ' As when reading, every add under Usuario must carry a key attribute, and the two
            ' matching ones a value attribute, or the loop throws.
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If

                If nodo.Attributes.GetNamedItem("key").Value = "ActualizarPrecioVentaColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If

            End If
        Next

        'Guardo los cambios en el archivo
        doc.Save(ArchivoXml.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto. Character code 27 is Escape, which closes the form
    ''' and so also runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Empties every range box, its description label and the amount box, and puts the option
    ''' buttons back to their defaults. It runs on load, from the Limpiar button, and after a
    ''' successful update.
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

        TextBox11.Text = ""
        Label24.Text = ""

        TextBox12.Text = ""
        Label25.Text = ""

        TextBox13.Text = ""
        Label26.Text = ""

        TextBox14.Text = ""
        Label30.Text = ""

        TextBox15.Text = ""
        Label31.Text = ""

        TextBox16.Text = ""
        Label32.Text = ""

        TxtMoneda1.Text = ""
        ' Sets the shared search key back to 0, the value the KeyPress handlers read as no
        ' selection.
        Campo_clave_tablas = 0
        ' These defaults correspond to ActualizarPrecio's 0 codes: raise the price, and apply a
        ' fixed amount.
        FlatRadioButton1.Checked = True
        FlatRadioButton3.Checked = True
        ' TextBox9, the first branch box, starts the Enter chain: 9, 10, 1 to 8, 11 to 16, the
        ' amount box, then the Actualizar button.
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Shows text in the WinPopup1 notice, which shows and hides itself. The literal "0" means
    ''' there is nothing to show, which lets the Validated handlers pass descripcion_rango's result
    ''' straight through.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            With WinPopup1
                .WinPopupTitulo = "ElriVo"
                .WinPopupMensaje = mensaje_desplegar
                .WinPopupAutoHide = True
                .WinPopupGosthSpeed = 25
                .WinPopupAutoShow = True
                .WinPopupGosth = True
            End With
        End If

    End Sub
    ''' <summary>
    ''' Sets the captions at run time. The labels for the three product groupings take their wording
    ''' from PRODUCTO1 to PRODUCTO3 rather than from fixed text.
    ''' </summary>
    Private Sub Texto()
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
        Label21.Text = "Desde Unidad Medida"
        Label22.Text = "Hasta Unidad Medida"
        Label23.Text = "Desde Moneda"
        Label27.Text = "Hasta Moneda"
        Label28.Text = "Desde Tipo de Cliente"
        Label29.Text = "Hasta Tipo de Cliente"

        GroupBox2.Text = "Actualizar"
        ' These captions fix the meaning of the codes in ActualizarPrecio: button 1 raises and 2
        ' lowers the price, button 3 applies an amount and 4 a percentage.
        FlatRadioButton1.Text = "Aumentar Precio"
        FlatRadioButton2.Text = "Disminuir Precio"
        GroupBox1.Text = "Tipo"
        FlatRadioButton3.Text = "Importe"
        FlatRadioButton4.Text = "Porcentaje"
        cmdActualizar.Text = "&Actualizar"
        cmdLimpiar.Text = "&Limpiar"
        ' The amount box's decimal places follow CANDECIMALESIMPORTE, the same value
        ' ActualizarPrecio sends along with the update.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        ' Texto is called only from _Load, so Salir is attached once per load; calling Texto a
        ' second time would attach it again and run it twice per key.
        AddHandler Me.KeyPress, AddressOf Salir

    End Sub


    ''' <summary>
    ''' Captions come first. Limpiar then empties the boxes and checks the default options,
    ''' AsignarEventos applies fonts and colours, and Configuraciones loads the gradient colours
    ''' last. If ElriVo.xml is missing or malformed, the exception leaves Load at that point, with
    ''' everything before it already done.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub


    ''' <summary>
    ''' Sets font size and text colour by control class name. Only the direct children of elControl
    ''' are visited and nothing recurses, so with Me as the argument, controls inside a GroupBox or
    ''' Panel are not reached. Matching uses the short type name alone: any type whose Name is
    ''' TextBox is styled, but a subclass with another name is not.
    ''' </summary>
    Public Sub AsignarEventos(ByVal elControl As Control)
        Dim lFuncion As New Funcion.Funcion

        Dim t1, t2, t3, t4, t5 As Single

        ' Each size gets a quarter point added. For example, a TAMANO1 of 8 gives 8.25, the usual
        ' WinForms default size.
        t1 = TAMANO1 + 0.25
        t2 = TAMANO2 + 0.25
        t3 = TAMANO3 + 0.25
        t4 = TAMANO4 + 0.25
        t5 = TAMANO5 + 0.25

        For Each ctlActual As Control In elControl.Controls

            ' Input controls share size t1 and colour CONCOLOR1. A Fecha also passes the Fecha
            ' test further down, so it gets both this font and the date separator.
            If ctlActual.GetType.Name = "TextBox" Or ctlActual.GetType.Name = "Fecha" _
                            Or ctlActual.GetType.Name = "TxtConta" Or ctlActual.GetType.Name = "TxtMoneda" Or _
                            ctlActual.GetType.Name = "ComboBox" Or ctlActual.GetType.Name = "FlatComboBox" Then
                ctlActual.Font = New Font("Microsoft Sans Serif", t1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' ColorRed, ColorGreen and ColorBlue split the stored colour into its parts; a
                ' part outside 0 to 255 makes the Byte conversion throw an OverflowException.
                ctlActual.ForeColor = Color.FromArgb(CType(lFuncion.ColorRed(CONCOLOR1), Byte), CType(lFuncion.ColorGreen(CONCOLOR1), Byte), CType(lFuncion.ColorBlue(CONCOLOR1), Byte))
            End If
            ' Captions and containers take t2 and CONCOLOR2. A GroupBox or Panel is styled here
            ' itself, but its own children are still not visited.
            If ctlActual.GetType.Name = "Label" Or ctlActual.GetType.Name = "GroupBox" Or _
                           ctlActual.GetType.Name = "RadioButton" Or ctlActual.GetType.Name = "Panel" Or ctlActual.GetType.Name = "FlatCheckBox" Then
                ctlActual.Font = New Font("Microsoft Sans Serif", t2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctlActual.ForeColor = Color.FromArgb(CType(lFuncion.ColorRed(CONCOLOR2), Byte), CType(lFuncion.ColorGreen(CONCOLOR2), Byte), CType(lFuncion.ColorBlue(CONCOLOR2), Byte))
            End If

            ' A plain CheckBox keeps the input size t1 but takes CONCOLOR4.
            If ctlActual.GetType.Name = "CheckBox" Then
                ctlActual.Font = New Font("Microsoft Sans Serif", t1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctlActual.ForeColor = Color.FromArgb(CType(lFuncion.ColorRed(CONCOLOR4), Byte), CType(lFuncion.ColorGreen(CONCOLOR4), Byte), CType(lFuncion.ColorBlue(CONCOLOR4), Byte))
            End If

            ' Buttons that are direct children of elControl get t3 and CONCOLOR3.
            If ctlActual.GetType.Name = "Button" Then
                ctlActual.Font = New Font("Microsoft Sans Serif", t3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctlActual.ForeColor = Color.FromArgb(CType(lFuncion.ColorRed(CONCOLOR3), Byte), CType(lFuncion.ColorGreen(CONCOLOR3), Byte), CType(lFuncion.ColorBlue(CONCOLOR3), Byte))
            End If

            If ctlActual.GetType.Name = "Fecha" Then
                ' The separator is the third character of FORMATOFECHA: "dd/MM/yyyy" gives "/". A
                ' format shorter than three characters makes Substring throw.
                CType(ctlActual, Fecha.Fecha).Separador = (FORMATOFECHA.Substring(2, 1))
                ctlActual.Refresh()
            End If

            ' Grids take t5 and share CONCOLOR3 with the buttons.
            If ctlActual.GetType.Name = "DataGrid" Then
                ctlActual.Font = New Font("Microsoft Sans Serif", t5, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctlActual.ForeColor = Color.FromArgb(CType(lFuncion.ColorRed(CONCOLOR3), Byte), CType(lFuncion.ColorGreen(CONCOLOR3), Byte), CType(lFuncion.ColorBlue(CONCOLOR3), Byte))
            End If

        Next
    End Sub

    ''' <summary>
    ''' Nothing is built or sent unless every check passes. condicion must be rebuilt before
    ''' ActualizarPrecio reads it, or it would still hold the text from the previous click.
    ''' </summary>
    Private Sub cmdActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActualizar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            ActualizarPrecio()
        End If

    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Same keystroke filter as every range box. A character not found in StringCadena is turned
    ''' into 0 and swallowed, and Enter (13) moves to TextBox2. An asterisk (42) opens the product
    ''' search, but a rejected key is already 0 by then, so the search fires only when StringCadena
    ''' contains '*'. The search returns its choice through Campo_clave_tablas, Campo_numero_tablas
    ''' and Campo_descripcion_tablas, and a key of 0 means nothing was picked.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            ' Besides the DESPRODUCTO, CODPRODUCTO and CODIGOBARRA columns, the product search
            ' adds CODIGOORIGINAL and the entry date, converted with SQL Server style 103
            ' (dd/mm/yyyy), as extra columns.
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                ' The row key goes into Tag and the visible number into Text; only Text feeds
                ' ArmarCondicion and Validaciones.
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            ' Zeroing the key keeps the asterisk itself from being typed into the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            ' Handled suppresses the character, so filtered keys and '*' leave Text unchanged.
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same filter as TextBox1. Enter goes to TextBox3, and the product search fills TextBox2 and
    ''' Label4.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Productos", "", "", "", "CODIGOORIGINAL", "Código Original", "CONVERT(VARCHAR, FECHAINGRESO, 103)", "Ingreso", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the FAMILIA range, searched by NUMFAMILIA under a title built from PRODUCTO1; Enter
    ''' goes to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' End of the FAMILIA range; its search fills Label8, and Enter goes to TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", "Buscar " & PRODUCTO1 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the LINEA range, with the search titled from PRODUCTO2; Enter goes to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox6.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' End of the LINEA range; Enter goes to TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox7.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Buscar " & PRODUCTO2 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the RUBRO range, with the search titled from PRODUCTO3; Enter goes to TextBox8.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox8.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' End of the RUBRO range. Enter jumps to TextBox11, the unit of measure start, because
    ''' TextBox9 and TextBox10 sit at the head of the chain.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox11.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Buscar " & PRODUCTO3 & "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the branch range. Here the asterisk test sits inside the Else branch, which gives
    ''' the same result as in the other handlers: a '*' not found in StringCadena is dropped before
    ''' any search. Enter goes to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox10.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox9.Tag = Campo_clave_tablas
                    TextBox9.Text = Campo_numero_tablas
                    Label18.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' End of the branch range. Enter wraps to TextBox1, so the branch pair is filled in before the
    ''' product range.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox1.Focus()
            End If
            If KeyAscii = 42 Then
                Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The amount box has no search; it filters keys like the others, and Enter moves focus to the
    ''' Actualizar button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdActualizar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

#Region " Key Down "
    ''' <summary>
    ''' The arrow keys walk the boxes in both directions: Up from TextBox1 wraps to TextBox10, and
    ''' Down goes to TextBox2. Handled stops the text box's own reaction to the arrow key.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up returns to TextBox1; Down continues to TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Up goes back to TextBox3; Down moves on to the LINEA start.
    ''' </summary>
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down skips to TextBox11, matching the Enter order.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox11.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down from TextBox16 arrives here, while Up from TextBox9 goes to TextBox8, not to TextBox16.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Down wraps to TextBox1, matching the Enter order.
    ''' </summary>
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

#End Region

#Region " Validated "

    ''' <summary>
    ''' Runs after focus leaves the box and validation has passed. descripcion_rango receives the
    ''' box, its label, the number column, the table, the description column and EmpCodigo. Its
    ''' returned text goes to Mensaje, where "0" shows nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox1, Label2, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
        Mensaje(Datos)

    End Sub
    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox2, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
        Mensaje(Datos)

    End Sub
    ''' <summary>
    ''' FAMILIA numbers are looked up into Label6; the other grouping boxes follow the same call
    ''' with their own table and columns.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox3, Label6, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo)
        Mensaje(Datos)

    End Sub
    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox4, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo)
        Mensaje(Datos)

    End Sub
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox5, Label10, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo)
        Mensaje(Datos)

    End Sub
    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox6, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo)
        Mensaje(Datos)

    End Sub
    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox7, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo)
        Mensaje(Datos)

    End Sub
    Private Sub TextBox8_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox8, Label16, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo)
        Mensaje(Datos)

    End Sub
    ''' <summary>
    ''' Branch boxes look up SUCURSAL by NUMSUCURSAL.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Mensaje(Datos)

    End Sub
    Private Sub TextBox10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Mensaje(Datos)

    End Sub
#End Region


    ''' <summary>
    ''' Checks each from/to pair only when both ends are filled. It stops at the first failure,
    ''' showing a message and moving focus to a box of the failing pair, and finally requires a
    ''' positive amount. It returns True only when every check passes.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Product codes compare as text, character by character, under the project's Option
            ' Compare setting. For example, desde "A9" with hasta "B1" passes because 'B' sorts
            ' after 'A'.
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            ' Family, line and rubro codes go through HastaMenorNumerico. Desde "9" with hasta
            ' "10" passes as numbers, whereas a text comparison would reject it because "1" sorts
            ' before "9".
            If HastaMenorNumerico(TextBox3.Text, TextBox4.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            If HastaMenorNumerico(TextBox5.Text, TextBox6.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            If HastaMenorNumerico(TextBox7.Text, TextBox8.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' Branch codes compare as text, like product codes; on failure, focus returns to
            ' TextBox9.
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox9.Focus()
                Return False
            End If
        End If
        ' IsNumeric rejects empty text and letters. "0" and "-5" pass it but fail the next test;
        ' in either case the box is cleared and gets focus back.
        If Not IsNumeric(TxtMoneda1.Text) Then
            Mensaje("Ingrese Importe o Porcentaje")
            TxtMoneda1.Clear()
            TxtMoneda1.Focus()
            Return False
        ElseIf CDec(TxtMoneda1.Text) <= 0 Then
            Mensaje("Ingrese Importe o Porcentaje")
            TxtMoneda1.Clear()
            TxtMoneda1.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Doubles each single quote so typed text stays inside its SQL literal: a'b becomes a''b.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Compares as numbers when both ends are numeric, as the filter does; otherwise as text.
    ''' </summary>
    Private Function HastaMenorNumerico(ByVal desde As String, ByVal hasta As String) As Boolean
        ' Both ends must be numeric. For example, "5" against "5A" falls back to text comparison,
        ' where "5A" counts as greater.
        If IsNumeric(desde) AndAlso IsNumeric(hasta) Then
            Return CDec(hasta) < CDec(desde)
        End If
        Return hasta < desde
    End Function

    ''' <summary>
    ''' Builds condicion as a chain of clauses, each starting with AND and with no WHERE, or as
    ''' empty text when every box is blank. For each pair, both ends give a &gt;= and a &lt;=
    ''' clause, desde alone gives &gt;=, and hasta alone gives &lt;=. Every value passes through
    ''' TextoSql before it is quoted.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            ' Product codes match by prefix of the desde code, with trailing spaces trimmed from
            ' the column: 77 yields AND RTRIM(P.CODIGOBARRA) LIKE '77%'. TextBox2 adds no clause
            ' of its own in this branch or in the following ones.
            condicion = condicion & "AND RTRIM(P.CODIGOBARRA) LIKE '" & TextoSql(TextBox1.Text) & "%'"
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND RTRIM(P.CODIGOBARRA) LIKE '" & TextoSql(TextBox1.Text) & "%'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            ' Family numbers are cast to numeric on the column side. For example, desde 3 and
            ' hasta 12 give cast(F.NUMFAMILIA as numeric) >= '3' AND cast(F.NUMFAMILIA as numeric)
            ' <= '12', which matches the numeric check Validaciones makes.
            condicion = condicion & "AND cast(F.NUMFAMILIA as numeric) >= '" & TextoSql(TextBox3.Text) & "' AND cast(F.NUMFAMILIA as numeric) <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        If TextBox3.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion & "AND cast(F.NUMFAMILIA as numeric) >= '" & TextoSql(TextBox3.Text) & "'"
        End If
        If TextBox3.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion & "AND cast(F.NUMFAMILIA as numeric) <= '" & TextoSql(TextBox4.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            ' Line numbers follow the same numeric-cast pattern against L.NUMLINEA.
            condicion = condicion & "AND cast(L.NUMLINEA as numeric) >= '" & TextoSql(TextBox5.Text) & "' AND cast(L.NUMLINEA as numeric) <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condicion = condicion & "AND cast(L.NUMLINEA as numeric) >= '" & TextoSql(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condicion = condicion & "AND cast(L.NUMLINEA as numeric) <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            ' Rubro numbers use the numeric cast against R.NUMRUBRO.
            condicion = condicion & "AND cast(R.NUMRUBRO as numeric) >= '" & TextoSql(TextBox7.Text) & "' AND cast(R.NUMRUBRO as numeric) <= '" & TextoSql(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condicion = condicion & "AND cast(R.NUMRUBRO as numeric) >= '" & TextoSql(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condicion = condicion & "AND cast(R.NUMRUBRO as numeric) <= '" & TextoSql(TextBox8.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' Branch numbers are compared without a cast, so the comparison follows the column's
            ' own type.
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox10.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length <> 0 Then
            ' Unit of measure ranges use the numeric cast again, against UM.NUMMEDIDA.
            condicion = condicion & "AND cast(UM.NUMMEDIDA as numeric) >= '" & TextoSql(TextBox11.Text) & "' AND cast(UM.NUMMEDIDA as numeric) <= '" & TextoSql(TextBox12.Text) & "' "
        End If
        If TextBox11.Text.Length <> 0 And TextBox12.Text.Length = 0 Then
            condicion = condicion & "AND cast(UM.NUMMEDIDA as numeric) >= '" & TextoSql(TextBox11.Text) & "'"
        End If
        If TextBox11.Text.Length = 0 And TextBox12.Text.Length <> 0 Then
            condicion = condicion & "AND cast(UM.NUMMEDIDA as numeric) <= '" & TextoSql(TextBox12.Text) & "' "
        End If
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length <> 0 Then
            ' Currency and client type numbers, like branches, are compared without a cast.
            condicion = condicion & "AND M.NUMMONEDA >= '" & TextoSql(TextBox13.Text) & "' AND M.NUMMONEDA <= '" & TextoSql(TextBox14.Text) & "' "
        End If
        If TextBox13.Text.Length <> 0 And TextBox14.Text.Length = 0 Then
            condicion = condicion & "AND M.NUMMONEDA >= '" & TextoSql(TextBox13.Text) & "'"
        End If
        If TextBox13.Text.Length = 0 And TextBox14.Text.Length <> 0 Then
            condicion = condicion & "AND  M.NUMMONEDA <= '" & TextoSql(TextBox14.Text) & "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND TC.NUMTIPOCLIENTE >= '" & TextoSql(TextBox15.Text) & "' AND TC.NUMTIPOCLIENTE <= '" & TextoSql(TextBox16.Text) & "' "
        End If
        If TextBox15.Text.Length <> 0 And TextBox16.Text.Length = 0 Then
            condicion = condicion & "AND TC.NUMTIPOCLIENTE >= '" & TextoSql(TextBox15.Text) & "'"
        End If
        If TextBox15.Text.Length = 0 And TextBox16.Text.Length <> 0 Then
            condicion = condicion & "AND  TC.NUMTIPOCLIENTE <= '" & TextoSql(TextBox16.Text) & "' "
        End If
    End Sub
    ''' <summary>
    ''' Turns the two option pairs into codes: incremento 0 raises and 1 lowers the price, and forma
    ''' 0 applies an amount and 1 a percentage. If neither button of a pair is checked, the Integer
    ''' keeps its default of 0.
    ''' </summary>
    Private Sub ActualizarPrecio()
        Dim incremento As Integer
        Dim forma As Integer
        If FlatRadioButton1.Checked Then
            incremento = 0
        ElseIf FlatRadioButton2.Checked Then
            incremento = 1
        End If
        If FlatRadioButton3.Checked Then
            forma = 0
        ElseIf FlatRadioButton4.Checked Then
            forma = 1
        End If
        ' Sends the user and company codes, both codes, the value from TxtMonedaBase rather than
        ' the displayed Text, condicion and CANDECIMALESIMPORTE. On success the form is cleared
        ' for another batch; on failure every entry stays as it was, so it can be corrected and
        ' sent again.
        If Me.sentMantenimientoPrecio.ActualizarPrecio(UsuCodigo, EmpCodigo, incremento, forma, TxtMoneda1.TxtMonedaBase(), condicion, CANDECIMALESIMPORTE) = True Then
            Mensaje("Actualizaciones realizadas correctamente")
            Limpiar()
            ' Focus goes to the amount box, replacing the TextBox9 focus that Limpiar has just
            ' set.
            TxtMoneda1.Focus()
        Else
            Mensaje("Ha ocurrido un error al realizar las actualizaciones")
        End If

    End Sub


    Private Sub TextBox8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged

    End Sub

    Private Sub TextBox11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.TextChanged
    End Sub
    ''' <summary>
    ''' Start of the unit of measure range: Up returns to TextBox8, and Down goes to TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox12.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox13.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox14.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox14_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.TextChanged
    End Sub
    ''' <summary>
    ''' Currency end: Up to TextBox13, Down to the client type start.
    ''' </summary>
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox15.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox16.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.TextChanged
    End Sub
    ''' <summary>
    ''' Last box of the ring; Down wraps to TextBox9, the first branch box.
    ''' </summary>
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Searches UNIDADMEDIDA by NUMMEDIDA and shows the choice in Label24; Enter goes to TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox12.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The unit of measure description lands in Label24.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox11, Label24, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo)
        Mensaje(Datos)

    End Sub
    ''' <summary>
    ''' End of the unit range; its search fills Label25, and Enter goes to TextBox13.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox13.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("UNIDADMEDIDA", "DESMEDIDA", "CODMEDIDA", "NUMMEDIDA", "Buscar Unidad de Medida", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label25.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the currency range, searching MONEDA by NUMMONEDA; Enter goes to TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox14.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = Campo_numero_tablas
                Label26.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox12, Label25, "NUMMEDIDA", "UNIDADMEDIDA", "DESMEDIDA", EmpCodigo)
        Mensaje(Datos)

    End Sub
    Private Sub TextBox13_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox13, Label26, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo)
        Mensaje(Datos)

    End Sub
    ''' <summary>
    ''' End of the currency range; its search fills Label30, and Enter goes to TextBox15.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox15.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox14_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox14, Label30, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo)
        Mensaje(Datos)

    End Sub

    ''' <summary>
    ''' Start of the client type range, searching TIPOCLIENTE by NUMTIPOCLIENTE; Enter goes to
    ''' TextBox16.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox16.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox15, Label31, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo)
        Mensaje(Datos)

    End Sub
    ''' <summary>
    ''' Last range box. Enter hands over to the amount box TxtMoneda1, and from there to the
    ''' Actualizar button.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If

        If KeyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCLIENTE", "DESTIPOCLIENTE", "CODTIPOCLIENTE", "NUMTIPOCLIENTE", "Buscar Tipo de Cliente", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Label32 shows the client type description for the upper end of the range.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        Dim Datos As String
        Datos = Funcion.descripcion_rango(TextBox16, Label32, "NUMTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", EmpCodigo)
        Mensaje(Datos)

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub


    Private Sub TxtMoneda1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.TextChanged

    End Sub
End Class
End Namespace

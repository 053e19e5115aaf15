Option Compare Text

Imports System.IO
Imports System.Xml
Imports SentInformes.Informes
Imports stock.Funcion
Imports System.Reflection
Imports System.Data.SqlClient

Namespace stock
Partial Public Class RemisionesDuplicadas

    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Shared helper instance. Its lookups fill the description labels, return the messages passed
    ''' to Mensaje, and supply the currency rows and the decimal setting.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL filter fragment that ArmarCondicion rebuilds from scratch on every Mostrar click. Every
    ''' clause it adds starts with AND, so the text is never a complete WHERE clause on its own.
    ''' </summary>
    Dim condiciones As String = ""
    Private recalcostopromedio As Boolean
    ''' <summary>
    ''' Set by DecimalMoneda each time a currency rate loads successfully. decimales holds the
    ''' currency's DECIMALES value, and canDecimales holds the number of decimals to use: either 0
    ''' or CANDECIMALESIMPORTE.
    ''' </summary>
    Private decimales, canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Private ds As New System.Data.DataSet
    Private DsMover As New System.Data.DataSet
    Private dr As SqlDataReader
    'COLORES
    Private Color1 As String
    ''' <summary>
    ''' Color names written back to ElriVo.xml on close.
    ''' </summary>
    Private Color2 As String
    Dim mostrar As Boolean = True
    ''' <summary>
    ''' Caption for the chosen price type, set together with the TIPOPRECIO clause in
    ''' ArmarCondicion. It keeps its previous value when no combo item is selected.
    ''' </summary>
    Dim tipoventa As String

    ''' <summary>
    ''' Handles both color pickers. It repaints so the gradient follows the new colors, then records
    ''' both color names, which RangoEntregaMerca_Closing writes to ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = Me.BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient, from the top-left picker color to
    ''' the bottom-right one, over the whole client area. LinearGradientBrush throws for a rectangle
    ''' with zero width or height, as when the form is minimized. The empty Catch skips painting in
    ''' that case, and Finally still disposes the brush if one was created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim acolor As Brush = Nothing
        Try
            acolor = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(acolor, Me.ClientRectangle)
        Catch
        Finally
            If Not acolor Is Nothing Then acolor.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A full Refresh is needed on resize because the gradient is stretched over the whole client
    ''' rectangle. Repainting only the newly exposed strip would leave the old gradient proportions
    ''' everywhere else.
    ''' </summary>
    Private Sub RangoEntregaMerca_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly and applies the add entries
    ''' under configuration/Usuario. The keys used are the RangoEntregaMerca ones, not names based
    ''' on this form.
    ''' </summary>
    Public Sub Configuraciones()
        Dim thisExe As System.Reflection.Assembly
        thisExe = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As String
        file = thisExe.Location
        'Nombre archivo de configuracion
        Dim path As String
        path = file
        ' The config file is looked for next to the executing assembly, so the current directory
        ' does not matter. If the file is absent, Load below throws.
        path = System.IO.Path.GetDirectoryName(file)
        Dim laURL As System.IO.FileInfo = New System.IO.FileInfo(path + "\ElriVo.xml")
        Dim laConfiguracion As New System.Xml.XmlDocument
        laConfiguracion.Load(laURL.FullName)

        Dim unElemento As System.Xml.XmlNode

        ' The element indexers return Nothing when configuration or Usuario is absent, and the For
        ' Each then throws. Children are visited in document order, so if a key appears twice its
        ' last entry wins.
        For Each unElemento In laConfiguracion("configuration")("Usuario")
            ' Only add elements count; comments and other nodes are skipped. Each add needs both a
            ' key and a value attribute, because GetNamedItem returns Nothing for a missing one
            ' and reading .Value would then throw.
            If unElemento.Name = "add" Then
                'Acomoda de acuerdo a lo que tenia en la ultima salida
                If unElemento.Attributes.GetNamedItem("key").Value = "RangoEntregaMerca" Then
                    ' Only the exact value "1" maximizes the window; any other value gives a
                    ' normal window.
                    If unElemento.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If unElemento.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaColor1" Then
                    ' Color.FromName resolves known color names such as Red. For any other text it
                    ' yields a color whose ARGB value is zero, so only named colors come back as
                    ' they were saved.
                    Me.TopLeftColor.Color = Color.FromName(unElemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If unElemento.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaColor2" Then
                    Me.BottomRightColor.Color = Color.FromName(unElemento.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves the window state and colors into the same ElriVo.xml entries that Configuraciones
    ''' reads, then rewrites the whole file with Save.
    ''' </summary>
    Private Sub RangoEntregaMerca_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim thisExe As System.Reflection.Assembly
        thisExe = System.Reflection.Assembly.GetExecutingAssembly()
        Dim file As String
        file = thisExe.Location
        'Nombre archivo de configuracion
        Dim path As String
        path = file
        path = System.IO.Path.GetDirectoryName(file)
        Dim laURL As System.IO.FileInfo = New System.IO.FileInfo(path + "\ElriVo.xml")
        Dim laConfiguracion As New System.Xml.XmlDocument
        laConfiguracion.Load(laURL.FullName)

        Dim unElemento As System.Xml.XmlNode

        ' Only add entries already in the file are updated. If a key is missing, nothing is
        ' created for it and that setting is not kept.
        For Each unElemento In laConfiguracion("configuration")("Usuario")

            If unElemento.Name = "add" Then
                'Acomoda de acuerdo a lo que tenia en la ultima salida
                If unElemento.Attributes.GetNamedItem("key").Value = "RangoEntregaMerca" Then
                    ' A minimized window is stored as "0", the same as a normal one, so the next
                    ' start never opens minimized.
                    If Me.WindowState = FormWindowState.Maximized Then
                        unElemento.Attributes.GetNamedItem("value").Value = "1"
                    Else

                        unElemento.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If unElemento.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaColor1" Then
                    unElemento.Attributes.GetNamedItem("value").Value = Color1
                End If
                If unElemento.Attributes.GetNamedItem("key").Value = "RangoEntregaMercaColor2" Then
                    unElemento.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole document and keeps every other entry as it was loaded. If the
        ' file cannot be written, Save throws while the form is closing.
        laConfiguracion.Save(laURL.FullName)
    End Sub

    ''' <summary>
    ''' Styles and wires the direct children of elControl only. There is no recursion into the
    ''' children's own Controls, so controls inside a GroupBox or other container keep their
    ''' designer font and color and get no Escape handler.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funciones As New Funcion.Funcion
        ' Each font size is its global base plus a quarter point. For example, a TAMANO1 of 8
        ' gives 8.25-point text in the input fields.
        Dim fuente1 As Single = TAMANO1 + 0.25
        Dim fuente2 As Single = TAMANO2 + 0.25
        Dim fuente3 As Single = TAMANO3 + 0.25
        Dim fuente4 As Single = TAMANO4 + 0.25
        For Each oControl As Control In elControl.Controls
            ' Matching is by the exact runtime type name, so a derived control with a different
            ' type name is not styled. TxtConta is matched by name alongside the standard input
            ' controls.
            If oControl.GetType.Name = "TextBox" Or oControl.GetType.Name = "RadioButton" Or oControl.GetType.Name = "TxtConta" Or oControl.GetType.Name = "ComboBox" Then
                oControl.Font = New Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' The color is rebuilt from the red, green and blue values that funciones returns
                ' for the global CONCOLOR1. Labels and group boxes, check boxes, and buttons use
                ' CONCOLOR2, CONCOLOR4 and CONCOLOR3 the same way.
                oControl.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR1), funciones.ColorGreen(CONCOLOR1), funciones.ColorBlue(CONCOLOR1))
            End If
            If oControl.GetType.Name = "Label" Or oControl.GetType.Name = "GroupBox" Then
                oControl.Font = New Font("Microsoft Sans Serif", fuente2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR2), funciones.ColorGreen(CONCOLOR2), funciones.ColorBlue(CONCOLOR2))
            End If
            If oControl.GetType.Name = "CheckBox" Then
                oControl.Font = New Font("Microsoft Sans Serif", fuente1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR4), funciones.ColorGreen(CONCOLOR4), funciones.ColorBlue(CONCOLOR4))
            End If
            If oControl.GetType.Name = "Button" Then
                oControl.Font = New Font("Microsoft Sans Serif", fuente3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                oControl.ForeColor = Color.FromArgb(funciones.ColorRed(CONCOLOR3), funciones.ColorGreen(CONCOLOR3), funciones.ColorBlue(CONCOLOR3))
            End If
            ' Salir is attached to every direct child, in addition to any KeyPress handler
            ' declared with Handles, so Escape closes the form from any of them. Calling
            ' AsignarEventos again would attach Salir a second time.
            AddHandler oControl.KeyPress, AddressOf Salir
        Next
    End Sub
    ''' <summary>
    ''' Character 27 is Escape. Close raises Closing, so the window state and colors are saved on
    ''' the way out.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then Close()
    End Sub


    ''' <summary>
    ''' Callers pass helper results straight in, and the text "0" means there is nothing to report.
    ''' Only other strings fill the popup, which is set to show itself and then hide.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)

        If mensaje_desplegar <> "0" Then
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If

    End Sub
    ''' <summary>
    ''' Resets every filter field and description label, sets the Hasta date to today, reloads the
    ''' default currency and the price-type list, and leaves focus on the first branch field.
    ''' </summary>
    Public Sub Limpiar()

        TextBox1.Text = ""

        'Los valores por defecto son a los primeros campos del informe
        TextBox1.Tag = "0"
        TextBox14.Tag = "0"
        TextBox7.Tag = "0"
        TextBox10.Tag = "0"
        TextBox3.Tag = "0"
        TextBox12.Tag = "0"
        TextBox4.Tag = "0"
        TextBox11.Tag = "0"
        TextBox2.Tag = "0"
        TextBox13.Tag = "0"


        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox9.Text = ""
        TextBox8.Text = ""
        TextBox16.Text = ""
        TextBox15.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        TextBox20.Text = ""
        TextBox21.Text = ""


        Label2.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label6.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        Label24.Text = ""
        Label28.Text = ""
        Label31.Text = ""
        Label32.Text = ""
        Label9.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label5.Text = ""
        Label14.Text = ""
        Label3.Text = ""

        Label36.Text = ""
        Label38.Text = ""
        Label41.Text = ""
        Label42.Text = ""


        ' Clears the shared lookup result so that a key left over from an earlier search is not
        ' read as a new selection.
        Campo_clave_tablas = 0
        'Cargar Fecha
        TextBox13.Text = funFecha()
        TextBox1.Focus()

        MonedaPredeterminada()
        Call cargarcombo()
        RadioButton2.Checked = True
    End Sub

    ''' <summary>
    ''' Sets the label captions, check box texts and button tooltips in code.
    ''' </summary>
    Public Sub texto()
        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label17.Text = "Desde Rubro"
        Label26.Text = "Hasta Rubro"
        Label19.Text = "Desde Sucursal"
        Label1.Text = "Hasta Sucursal"
        Label20.Text = "Desde Linea"
        Label25.Text = "Hasta Linea"
        Label21.Text = "Desde Vendedor"
        Label27.Text = "Hasta Vendedor"
        Label39.Text = "Desde Segmento"
        Label40.Text = "Hasta Segmento"
        Label33.Text = "Moneda"
        Label11.Text = "Cotización"

        CheckBox3.Text = "Listar Todos"
        CheckBox1.Text = "&Recalcular Costo"
        Tool.SetToolTip(cmdMostrar, "Visualizar Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' Builds today's date as a two-digit day, a two-digit month and a four-digit year joined by
    ''' slashes. The slashes are concatenated outside the Format patterns, so they stay slashes
    ''' whatever the culture's date separator.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function

    ''' <summary>
    ''' The order matters. Controls are styled and wired first, and Limpiar then fills the defaults,
    ''' including a first default-currency load. Captions follow, Configuraciones applies the saved
    ''' window state and colors, and the default currency is loaded once more at the end.
    ''' </summary>
    Private Sub RangoEntregaMerca_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Call Limpiar()
        Call texto()
        Call Configuraciones()
        TextBox1.Focus()
        MonedaPredeterminada()
    End Sub

    ''' <summary>
    ''' The item order is a contract with ArmarCondicion, which maps SelectedIndex rather than the
    ''' item text. Index 0 gives TIPOPRECIO 2, 1 gives 1, 2 gives 3, and 3 gives 1 to 3, so
    ''' inserting or reordering items changes the filter.
    ''' </summary>
    Private Sub cargarcombo()

        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("DETALLE")
        ComboBox1.Items.Add("MAYORISTAS")
        ComboBox1.Items.Add("DISTRI-TIGRE")
        ComboBox1.Items.Add("TODOS")
        ComboBox1.SelectedIndex = 3

    End Sub

    ''' <summary>
    ''' Sets the shared CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus values to the
    ''' given table and columns, then opens the BuscarCodigo dialog titled with the table name.
    ''' Campo_clave_tablas is zeroed first and set only when the dialog returns OK, so callers read
    ''' 0 as a cancelled search.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim tablas As New BuscarCodigo
        Dim funciones As New Funcion.Funcion
        '19-05-2011
        Campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        tablas.Text = nombre_tabla
        tablas.ShowDialog()

        If tablas.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim result As parametros = tablas.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar
        End If
        ' The dialog was shown modally, so it can be disposed here once its result has been read.
        tablas.Dispose()
    End Sub

    ''' <summary>
    ''' Prepares text for a quoted SQL literal by trimming it and doubling each single quote. For
    ''' example, an input of x'y becomes x''y.
    ''' </summary>
    Private Function ValorSQL(ByVal valor As String) As String
        Return valor.Trim.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds condiciones from scratch. For each Desde/Hasta pair: both filled gives BETWEEN, only
    ''' Hasta gives &lt;=, only Desde gives &gt;=, and neither adds nothing. For example, TextBox1
    ''' set to 2 with TextBox14 empty adds AND S.NUMSUCURSAL &gt;='2'. Input made only of spaces
    ''' counts as empty because of Trim.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then

            If TextBox1.Text.Trim.Length > 0 And TextBox14.Text.Trim.Length > 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL BETWEEN '" & ValorSQL(TextBox1.Text) & "' AND '" & ValorSQL(TextBox14.Text) & "'"
            If TextBox1.Text.Trim.Length = 0 And TextBox14.Text.Trim.Length > 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL <='" & ValorSQL(TextBox14.Text) & "'"
            If TextBox1.Text.Trim.Length > 0 And TextBox14.Text.Trim.Length = 0 Then condiciones = condiciones & " AND S.NUMSUCURSAL >='" & ValorSQL(TextBox1.Text) & "'"

            If TextBox7.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length > 0 Then condiciones = condiciones & " AND VN.NUMVENDEDOR BETWEEN '" & ValorSQL(TextBox7.Text) & "' AND '" & ValorSQL(TextBox10.Text) & "'"
            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length > 0 Then condiciones = condiciones & " AND  VN.NUMVENDEDOR <='" & ValorSQL(TextBox10.Text) & "'"
            If TextBox7.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length = 0 Then condiciones = condiciones & " AND VN.NUMVENDEDOR >='" & ValorSQL(TextBox7.Text) & "'"

            If TextBox6.Text.Trim.Length > 0 And TextBox5.Text.Trim.Length > 0 Then condiciones = condiciones & " AND C.NUMCLIENTE BETWEEN '" & ValorSQL(TextBox6.Text) & "' AND '" & ValorSQL(TextBox5.Text) & "'"
            If TextBox6.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length > 0 Then condiciones = condiciones & " AND  C.NUMCLIENTE <='" & ValorSQL(TextBox5.Text) & "'"
            If TextBox6.Text.Trim.Length > 0 And TextBox5.Text.Trim.Length = 0 Then condiciones = condiciones & " AND  C.NUMCLIENTE >='" & ValorSQL(TextBox6.Text) & "'"

            If TextBox3.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length > 0 Then condiciones = condiciones & " AND L.NUMLINEA BETWEEN '" & ValorSQL(TextBox3.Text) & "' AND '" & ValorSQL(TextBox12.Text) & "'"
            If TextBox3.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length > 0 Then condiciones = condiciones & " AND L.NUMLINEA <='" & ValorSQL(TextBox12.Text) & "'"
            If TextBox3.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length = 0 Then condiciones = condiciones & " AND L.NUMLINEA >='" & ValorSQL(TextBox3.Text) & "'"

            If TextBox4.Text.Trim.Length > 0 And TextBox11.Text.Trim.Length > 0 Then condiciones = condiciones & " AND R.NUMRUBRO BETWEEN '" & ValorSQL(TextBox4.Text) & "' AND '" & ValorSQL(TextBox11.Text) & "'"
            If TextBox4.Text.Trim.Length = 0 And TextBox11.Text.Trim.Length > 0 Then condiciones = condiciones & " AND R.NUMRUBRO <='" & ValorSQL(TextBox11.Text) & "'"
            If TextBox4.Text.Trim.Length > 0 And TextBox11.Text.Trim.Length = 0 Then condiciones = condiciones & " AND R.NUMRUBRO >='" & ValorSQL(TextBox4.Text) & "'"

            If TextBox9.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length > 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO BETWEEN '" & ValorSQL(TextBox9.Text) & "' AND '" & ValorSQL(TextBox8.Text) & "'"
            If TextBox9.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length > 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO <='" & ValorSQL(TextBox8.Text) & "'"
            If TextBox9.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length = 0 Then condiciones = condiciones & " AND TC.NUMTIPOCOMPRO >='" & ValorSQL(TextBox9.Text) & "'"

            If TextBox16.Text.Trim.Length > 0 And TextBox15.Text.Trim.Length > 0 Then condiciones = condiciones & " AND V.NUMVENTA BETWEEN '" & ValorSQL(TextBox16.Text) & "' AND '" & ValorSQL(TextBox15.Text) & "'"
            If TextBox16.Text.Trim.Length = 0 And TextBox15.Text.Trim.Length > 0 Then condiciones = condiciones & " AND V.NUMVENTA <='" & ValorSQL(TextBox15.Text) & "'"
            If TextBox16.Text.Trim.Length > 0 And TextBox15.Text.Trim.Length = 0 Then condiciones = condiciones & " AND V.NUMVENTA >='" & ValorSQL(TextBox16.Text) & "'"

            ' The client category pair uses >= and <= instead of BETWEEN, with the same three
            ' cases as the other pairs.
            If TextBox20.Text.Trim.Length <> 0 And TextBox21.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND RP.NUMRUBROCLIENTE >= '" & ValorSQL(TextBox20.Text) & "' AND RP.NUMRUBROCLIENTE <= '" & ValorSQL(TextBox21.Text) & "' "
            If TextBox20.Text.Trim.Length <> 0 And TextBox21.Text.Trim.Length = 0 Then condiciones = condiciones & "AND RP.NUMRUBROCLIENTE >= '" & ValorSQL(TextBox20.Text) & "' "
            If TextBox20.Text.Trim.Length = 0 And TextBox21.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND RP.NUMRUBROCLIENTE <= '" & ValorSQL(TextBox21.Text) & "' "


            ' Dates are sent as text inside CAST, so the server reads whatever is in the date
            ' fields according to its own date format setting. The Hasta side is normally filled
            ' with today's date by Limpiar and TextBox13_Validated.
            If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length > 0 Then condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & ValorSQL(TextBox2.Text) & "' AS DATETIME) AND CAST('" & ValorSQL(TextBox13.Text) & "'AS DATETIME)"
            If TextBox2.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length > 0 Then condiciones = condiciones & " AND V.FECHAVENTA <=CAST('" & ValorSQL(TextBox13.Text) & "'AS DATETIME)"
            If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length = 0 Then condiciones = condiciones & " AND V.FECHAVENTA >=CAST('" & ValorSQL(TextBox2.Text) & "'AS DATETIME)"

        End If

        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length <> 0 Then condiciones = condiciones & " AND P.CODIGOBARRA >= '" & ValorSQL(TextBox18.Text) & "' AND P.CODIGOBARRA <= '" & ValorSQL(TextBox19.Text) & "' "
        If TextBox18.Text.Trim.Length <> 0 And TextBox19.Text.Trim.Length = 0 Then condiciones = condiciones & " AND P.CODIGOBARRA >= '" & ValorSQL(TextBox18.Text) & "' "
        If TextBox18.Text.Trim.Length = 0 And TextBox19.Text.Trim.Length <> 0 Then condiciones = condiciones & " AND P.CODIGOBARRA <= '" & ValorSQL(TextBox19.Text) & "' "
        ' The price-type clause is put in front of everything built so far. With DETALLE selected
        ' (index 0), the result starts with AND V.TIPOPRECIO = 2 and tipoventa becomes DETALLES.
        ' With no selection (-1), no case matches, no price filter is added, and tipoventa keeps
        ' its last value.
        Select Case ComboBox1.SelectedIndex
            Case 3
                condiciones = " AND V.TIPOPRECIO BETWEEN 1 AND 3" & condiciones
                tipoventa = "TODOS"
            Case 2
                condiciones = " AND V.TIPOPRECIO = 3" & condiciones
                tipoventa = "DISTRI- TIGRE"
            Case 0
                condiciones = " AND V.TIPOPRECIO = 2" & condiciones
                tipoventa = "DETALLES"
            Case 1
                condiciones = " AND V.TIPOPRECIO = 1" & condiciones
                tipoventa = "MAYORISTAS"
        End Select
    End Sub

#Region "EVENTOS DE LOS CONTROLES"
    ''' <summary>
    ''' Enter moves to the Hasta branch field. An asterisk opens the branch lookup; a nonzero
    ''' Campo_clave_tablas afterwards means a row was chosen, and its key, number and description go
    ''' to the Tag, the text and Label2. Setting keyAscii to 0 marks the key handled, so the
    ''' asterisk itself is not typed. The other code fields below follow this same pattern, each
    ''' with its own table and next field.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox14.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same as TextBox1_KeyPress, but for the Hasta branch field with Label9; Enter continues to
    ''' the Desde seller field.
    ''' </summary>
    Private Sub TextBox14_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox7.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Sucursal", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox14.Tag = Campo_clave_tablas
                TextBox14.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Desde date entry accepts only slash, digits, backspace, Enter, space and asterisk. A digit
    ''' typed while the text is 2 or 5 characters long first appends a slash at the end, so typing
    ''' 1, 2 and 0 gives 12/0. An asterisk fills in today's date, and Enter moves to the Hasta date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        Dim strValidos As Object
        strValidos = "/0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(strValidos, Chr(keyAscii), vbTextCompare) = 0 Then
            keyAscii = 0
        Else
            If keyAscii >= 48 And keyAscii <= 57 Then
                If TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5 Then
                    TextBox2.AppendText("/")
                End If
            End If
            If keyAscii = 13 Then
                TextBox13.Focus()
            End If
            If keyAscii = 42 Then
                TextBox2.Text = funFecha()
            End If

        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Hasta date entry works like the Desde one, except that space is not allowed. Enter moves on
    ''' to the currency field.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        Dim strValidos As Object
        strValidos = "/0123456789" & Chr(8) & Chr(13) & "*"
        If InStr(strValidos, Chr(keyAscii), vbTextCompare) = 0 Then

            keyAscii = 0
        End If
        If keyAscii >= 48 And keyAscii <= 57 Then
            If TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5 Then
                TextBox13.AppendText("/")
            End If
        End If
        If keyAscii = 13 Then
            TextBox17.Focus()
        End If
        If keyAscii = 42 Then
            TextBox13.Text = funFecha()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' The arrow keys walk the fields as a ring in the same order Enter uses: branch, seller,
    ''' client, line, rubro, voucher type and sale ranges, then the two dates, currency, rate,
    ''' barcodes and client category. Down on TextBox21 wraps to TextBox1 and Up here wraps to
    ''' TextBox21, while Enter on TextBox21 goes to the Mostrar button instead.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox21.Focus()
            Case Keys.Down
                TextBox14.Focus()
        End Select
    End Sub

    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Passes the field and its label to descripcion_rango and shows any message it returns. An
    ''' empty field just clears the label. The other code fields below validate the same way against
    ''' their own table and label.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Else
            Label2.Text = ""
        End If
    End Sub

    Private Sub TextBox14_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        If TextBox14.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox14, Label9, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
        Else
            Label9.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Assigning the CDate result back to Text rewrites the entry in the current culture's date
    ''' format. If either date fails to parse, including an invalid Hasta date, the Catch shows the
    ''' invalid-date message. A Desde later than the Hasta shows its own message. Both cases send
    ''' focus back to this field.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length <> 0 Then
            Try
                TextBox2.Text = CDate(TextBox2.Text)
                If TextBox13.Text.Trim.Length <> 0 Then
                    If CDate(TextBox13.Text) < CDate(TextBox2.Text) Then Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..") : TextBox2.Focus()
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox2.Focus()
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' An empty Hasta date is refilled with today's date. An invalid one is cleared with a message
    ''' and focus stays here, and the field stays empty until it is validated again.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim.Length > 0 Then
            If IsDate(TextBox13.Text) = False Then
                Mensaje("Fecha no valida...")
                TextBox13.Text = "" : TextBox13.Focus()
            Else
            End If
        Else
            TextBox13.Text = funFecha()
        End If
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox3, Label4, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Else
            Label4.Text = ""
        End If

    End Sub
    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox12, Label12, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
        Else
            Label12.Text = ""
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox4, Label5, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Else
            Label5.Text = ""
        End If
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox11, Label13, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
        Else
            Label13.Text = ""
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
        Else
            Label6.Text = ""
        End If
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
        Else
            Label14.Text = ""
        End If
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
        End Select
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox12.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox4.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", "Linea", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox11.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox9.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", "Rubro", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox11.Tag = Campo_clave_tablas
                TextBox11.Text = Campo_numero_tablas
                Label13.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox10.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox6.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub TextBox6_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox5.Focus()
        End If
        If keyAscii = 42 Then
            ' The description column is an SQL expression that joins the trimmed surname and name
            ' with a comma, so the label shows the client in that form.
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Cliente", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox3.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Cliente", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox8.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox16.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Tipo de comprobante", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label28.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox15.Focus()
        End If
        If keyAscii = 42 Then
            ' The sale lookup swaps the usual roles. Its description column is the trimmed sale
            ' number, and its number column is FECHAVENTA formatted with style 103 as dd/mm/yyyy.
            ' So the field gets Campo_descripcion_tablas and the label gets the date.
            Buscar_Tabla_Ultimo("VENTAS", "RTRIM(NUMVENTA)", "CODVENTA", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", "Venta", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox16.Tag = Campo_clave_tablas
                TextBox16.Text = Campo_descripcion_tablas
                Label31.Text = Campo_numero_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox2.Focus()
        End If
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("VENTAS", "RTRIM(NUMVENTA)", "CODVENTA", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", "Venta", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox15.Tag = Campo_clave_tablas
                TextBox15.Text = Campo_descripcion_tablas
                Label32.Text = Campo_numero_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Besides the description, the Desde client field calls codigo_rango on CODCLIENTE and
    ''' validacion_rango_informe_por_COD with the Desde/Hasta client pair, showing each message in
    ''' turn. The Hasta client field runs only the description check.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox6, Label16, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox6, "CODCLIENTE", "CLIENTES", "NUMCLIENTE", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe_por_COD(TextBox6, TextBox5))
        Else
            Label16.Text = ""
        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox5, Label18, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", EmpCodigo))
        Else
            Label18.Text = ""
        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox9, Label24, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Else
            Label24.Text = ""
        End If
    End Sub
    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        If TextBox8.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox8, Label28, "NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "DESCOMPROBANTE", EmpCodigo))
        Else
            Label28.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' The sale labels show the sale's date formatted with style 103, matching what the lookup puts
    ''' there.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox16, Label31, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", EmpCodigo))
        Else
            Label31.Text = ""
        End If
    End Sub
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox15, Label32, "NUMVENTA", "VENTAS", "CONVERT(VARCHAR(10), FECHAVENTA, 103)", EmpCodigo))
        Else
            Label32.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Validar_Tabla's result is kept in Tag, which MonedaCotizacion reads as the currency key. A
    ''' result of 0 means the number is unknown, so the default currency is restored; an empty field
    ''' also falls back to the default. Otherwise the description and rate are loaded for this
    ''' currency, and a description of "0" is blanked.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.Text.Trim.Length > 0 Then
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo, True)
            If TextBox17.Tag = 0 Then
                Mensaje("Moneda no esta definida") : MonedaPredeterminada()
            Else
                Label3.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo, True)
                MonedaCotizacion()
                If Label3.Text = "0" Then Label3.Text = ""
            End If
        Else
            MonedaPredeterminada()
        End If
    End Sub

    ''' <summary>
    ''' Loads the selling rate for the currency in TextBox17.Tag and the Hasta date into TxtMoneda1,
    ''' then sets the decimal count. CLng throws if the Tag is not numeric, and CDec throws if the
    ''' rate text is empty or not numeric. Either way the Catch shows the error and DecimalMoneda is
    ''' skipped, so decimales and canDecimales keep their previous values.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try

            Dim DsMoneda1 As New DataSet
            DsMoneda1 = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox17.Tag), TextBox13.Text)
            ' The binding is added only to pull the first row's Cotizacion1Venta into the text. It
            ' is removed at once so the text stops tracking the data set.
            TxtMoneda1.DataBindings.Clear() : TxtMoneda1.DataBindings.Add(New Binding("Text", DsMoneda1, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            Dim Cotizacion1 As Decimal = CDec(TxtMoneda1.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            DecimalMoneda()

        Catch ex As Exception : MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Finally runs even after an exception, so an empty rate always brings up the prompt
            ' as well as any error box from the Catch.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox13.Text + " , por favor ingrese una")
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Binds the currency label, number and Tag to the row returned by Predeterminado, so they show
    ''' that row's DESMONEDA, NUMMONEDA and CODMONEDA. The bindings must exist before
    ''' MonedaCotizacion, which reads the Tag. Old bindings are cleared first because a second
    ''' binding on the same property throws. Any failure is swallowed, and an empty currency number
    ''' afterwards brings up the prompt.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim DsMoneda13 As New DataSet
            DsMoneda13 = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox17.DataBindings.Clear()
            Label3.DataBindings.Clear()

            With Me
                Label3.DataBindings.Add(New Binding("Text", DsMoneda13, "Table.DESMONEDA"))
                TextBox17.DataBindings.Add(New Binding("Text", DsMoneda13, "Table.NUMMONEDA"))
                TextBox17.DataBindings.Add(New Binding("Tag", DsMoneda13, "Table.CODMONEDA"))
                MonedaCotizacion()
            End With

        Catch ex As Exception
        Finally
            If TextBox17.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' DECIMALES works only as a zero/nonzero flag. A value of 0 gives no decimals, while any other
    ''' value, such as 2 or 4, gives the global CANDECIMALESIMPORTE.
    ''' </summary>
    Sub DecimalMoneda()
        decimales = CInt(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo, True))
        If decimales = 0 Then
            canDecimales = 0
        Else : canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' The lookup sets the currency's key, number and description but not the rate. TxtMoneda1 is
    ''' refreshed by TextBox17_Validated when focus leaves the field.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then TxtMoneda1.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Moneda", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox17.Tag = Campo_clave_tablas
                TextBox17.Text = Campo_numero_tablas
                Label3.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Only Enter is acted on here, moving to the Desde barcode field; every other key reaches the
    ''' rate box unchanged.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox18.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub
    Private Sub cmdLimpiar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    ''' <summary>
    ''' ArmarCondicion has to run between Validaciones and VerInforme, because it fills condiciones
    ''' and tipoventa from the current fields. Nothing is built when a range is reversed.
    ''' </summary>
    Private Sub cmdMostrar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            VerInforme()
        End If
    End Sub

    ''' <summary>
    ''' Returns False at the first reversed Desde/Hasta pair, after showing one message. Under
    ''' Option Compare Text most pairs compare as text, character by character and ignoring case.
    ''' For example, Desde 9 with Hasta 10 counts as reversed because 9 sorts after 1, while Desde
    ''' 10 with Hasta 9 passes. The barcode pair is not checked here; its Validated handlers check
    ''' it instead.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length > 0 And TextBox14.Text.Trim.Length > 0 Then
            If TextBox1.Text > TextBox14.Text Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length > 0 Then
            If TextBox7.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox6.Text.Trim.Length > 0 And TextBox5.Text.Trim.Length > 0 Then
            If TextBox6.Text > TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length > 0 Then
            If TextBox3.Text > TextBox12.Text Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox4.Text.Trim.Length > 0 And TextBox11.Text.Trim.Length > 0 Then
            If TextBox4.Text > TextBox11.Text Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length > 0 Then
            If TextBox9.Text > TextBox8.Text Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox16.Text.Trim.Length > 0 And TextBox15.Text.Trim.Length > 0 Then
            If TextBox16.Text > TextBox15.Text Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If
        If TextBox20.Text.Trim.Length <> 0 And TextBox21.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox20.Text) = True And IsNumeric(TextBox21.Text) = True Then
                ' When both client category values are numeric they compare with Val, so Desde 9
                ' with Hasta 10 gives 9 > 10, which is False, and the range passes.
                If Val(TextBox20.Text) > Val(TextBox21.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox21.Focus()
                    Return False
                Else
                End If
            Else
                ' When either side is not numeric the pair falls back to text comparison, so Desde
                ' A9 with Hasta A10 is rejected because 9 sorts after 1.
                If TextBox20.Text > TextBox21.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox21.Focus()
                    Return False
                End If
            End If
        End If
        ' Dates compare as Date values, so the order is by calendar, not by text.
        If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length > 0 Then
            If CDate(TextBox2.Text) > CDate(TextBox13.Text) Then
                Mensaje("El Hasta no puede ser menor que Desde. Verifique!!!")
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs even for an empty field. Both barcode fields call validacion_rango_informe on the same
    ''' pair, so the range is checked again whichever end changes.
    ''' </summary>
    Private Sub TextBoX18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox18, Label36, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox18, TextBox19))
    End Sub

    Private Sub TextBoX19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox19, Label38, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
        Mensaje(sentFuncion.validacion_rango_informe(TextBox18, TextBox19))
    End Sub

    ''' <summary>
    ''' Validar_Tabla's result is kept in Tag, but the description decides whether the code exists:
    ''' "0" shows Codigo no existe and blanks the label. The Hasta client category field below does
    ''' the same with Label42.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox20.Validated
        If TextBox20.Text.Trim.Length > 0 Then
            TextBox20.Tag = sentFuncion.Validar_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox20.Text, EmpCodigo, True)
            Label41.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox20.Text, EmpCodigo, True)
            If Label41.Text = "0" Then Mensaje("Codigo no existe") : Label41.Text = ""
        Else
            Label41.Text = ""
        End If
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox21.Validated
        If TextBox21.Text.Trim.Length > 0 Then
            TextBox21.Tag = sentFuncion.Validar_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox21.Text, EmpCodigo, True)
            Label42.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "NUMRUBROCLIENTE", TextBox21.Text, EmpCodigo, True)
            If Label42.Text = "0" Then Mensaje("Codigo no existe") : Label42.Text = ""
        Else
            Label42.Text = ""
        End If
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox19.Focus()
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox20.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Despite its name, this handles the arrow keys of TextBox20.
    ''' </summary>
    Private Sub TextBoxTextBox1520_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox20.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
            Case Keys.Down
                TextBox21.Focus()
        End Select
    End Sub

    Private Sub TextBox21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox21.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox20.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then TextBox19.Focus()
        If keyAscii = 42 Then
            ' The product lookup returns the barcode as its number, so the field holds the barcode
            ' that ArmarCondicion compares against P.CODIGOBARRA.
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox18.Tag = Campo_clave_tablas
                TextBox18.Text = Campo_numero_tablas
                Label36.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then TextBox20.Focus()
        If keyAscii = 42 Then
            Buscar_Tabla_Ultimo("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Producto", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label38.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Unlike the other lookups, this one uses buscar_tabla with the BuscarCodigo dialog. After a
    ''' selection the text is bound to the NUMCODIGO column that DsRecorrerTabla returns for the
    ''' chosen code, and the label gets the description looked up by CODRUBROCLIENTE. The asterisk
    ''' is always marked handled, whether or not a row was picked.
    ''' </summary>
    Private Sub TextBox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox20.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then TextBox21.Focus()
        If keyAscii = 42 Then
            Dim DsDeposito As New DataSet
            buscar_tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", 1)
            If Campo_clave_tablas <> 0 Then
                ' Old bindings are cleared first, because adding a second Text binding to the same
                ' control would throw.
                TextBox20.DataBindings.Clear()
                DsDeposito.Dispose() : DsDeposito.Clear()
                DsDeposito = sentFuncion.DsRecorrerTabla("NUMRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo)
                TextBox20.DataBindings.Add(New Binding("Text", DsDeposito, "Table.NUMCODIGO"))
                Label41.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo, True)
                If Label41.Text = "0" Then Label41.Text = ""
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same as TextBox20_KeyPress but for the Hasta client category, except that Enter jumps to the
    ''' Mostrar button, which ends the field order.
    ''' </summary>
    Private Sub TextBox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox21.KeyPress
        Dim keyAscii As Int16 = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then cmdMostrar.Focus()
        If keyAscii = 42 Then
            Dim DsDeposito As New DataSet
            buscar_tabla("RUBROCLIENTE", "DESRUBROCLIENTE", "CODRUBROCLIENTE", "NUMRUBROCLIENTE", 1)
            If Campo_clave_tablas <> 0 Then
                TextBox21.DataBindings.Clear()
                DsDeposito.Dispose() : DsDeposito.Clear()
                DsDeposito = sentFuncion.DsRecorrerTabla("NUMRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo)
                TextBox21.DataBindings.Add(New Binding("Text", DsDeposito, "Table.NUMCODIGO"))
                Label42.Text = sentFuncion.Descripcion_Tabla("DESRUBROCLIENTE", "RUBROCLIENTE", "CODRUBROCLIENTE", Campo_clave_tablas, EmpCodigo, True)
                If Label42.Text = "0" Then Label42.Text = ""
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' The selected price type is read only when ArmarCondicion builds the filter, so a change
    ''' needs no immediate action.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub
#End Region

    Private Sub GroupBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Label39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label39.Click

    End Sub
End Class
End Namespace

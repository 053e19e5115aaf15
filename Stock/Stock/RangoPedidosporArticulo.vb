' Lets the user pick ranges of dates, vendors, clients, product barcodes and currencies, plus up
' to three sort keys, and turns them into SQL condition fragments and an ORDER BY clause held in
' form fields for the report step. Load styles the child controls and fills the sort and currency
' lists. It puts today's date in the upper date box and restores window state and gradient colours
' from ElriVo.xml, then reads the chosen currency's decimals and exchange rate. Closing writes
' window state and colours back. Pressing * in a range box opens a lookup dialog through
' buscar_tabla, whose chosen key comes back in the shared campo_clave_tablas field.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Reflection
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient

Namespace stock
''' <summary>
''' Criteria screen for the budgets-by-product report. It builds three condition strings and an
''' ORDER BY from the ranges and sort keys, and keeps window state and background colours in
''' ElriVo.xml.
''' </summary>
Partial Public Class RangoPedidosporArticulo
    Inherits System.Windows.Forms.Form
    'Variable de clase
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' ArmarCondicion rebuilds these three fragments on each Mostrar: condiciones gets every range,
    ''' condicionesVenta only the date and client ranges, and condicionesxx only the date range.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionesVenta As String = ""
    Dim condicionesxx As String = ""
    ''' <summary>
    ''' ORDER BY text from ArmarOrden; it stays empty when the first sort criterion is blank.
    ''' </summary>
    Dim orden As String = ""
    ''' <summary>
    ''' decimales holds the DECIMALES column of the selected currency; DecimalMoneda sets
    ''' canDecimales to 0 when that is 0 and to CANDECIMALESIMPORTE otherwise.
    ''' </summary>
    Dim decimales As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' Key chosen in the lookup dialog. buscar_tabla resets it to 0 before each lookup, so 0
    ''' afterwards means the dialog was not confirmed with OK.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim ann As New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Colour names captured in ColorChanged; the Closing handler writes whatever these hold into
    ''' ElriVo.xml.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim mostrar As Boolean = True

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Repaints so the gradient shows the new colour at once, and keeps both colours as names so
    ''' they can be stored as text on close.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
                ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim TheBrush As Brush
        ' A zero-width or zero-height client rectangle, as when the form is minimised, makes the
        ' LinearGradientBrush constructor throw. The empty Catch then skips painting, and Finally
        ' disposes the brush only if it was created.
        Try
            ' ForwardDiagonal blends from the top-left colour in one corner to the bottom-right
            ' colour in the opposite corner.
            TheBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(TheBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not TheBrush Is Nothing Then
                TheBrush.Dispose()
            End If
        End Try
    End Sub

    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient spans the whole client rectangle, so a resize must repaint all of it, not
        ' only the newly exposed strip.
        Me.Refresh()
    End Sub

#End Region
    Public Sub Configuraciones()
        Dim ubicacion As [Assembly] = System.Reflection.Assembly.GetExecutingAssembly()
        Dim direcEjecutable As String = ubicacion.Location
        Dim carpeta As String = direcEjecutable
        carpeta = System.IO.Path.GetDirectoryName(direcEjecutable)
        ' Settings live in ElriVo.xml beside the executing assembly, under configuration/Usuario,
        ' as add elements with key and value. A missing file or element makes this throw, and this
        ' runs during Load.
        Dim fXml As New System.IO.FileInfo(carpeta + "\ElriVo.xml")
        Dim xmlConexiones As New XmlDocument
        Dim xmlNd As XmlNode
        xmlConexiones.Load(fXml.FullName)
        ' Only add elements are examined. For the window key, "1" maximises and any other value
        ' gives Normal. Colour values are parsed as colour names. A key missing from the file
        ' leaves that setting at its designer default.
        For Each xmlNd In xmlConexiones("configuration")("Usuario")
            If xmlNd.Name = "add" Then
                If xmlNd.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuesto" Then
                    If xmlNd.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xmlNd.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor1" Then
                    TopLeftColor.Color = Color.FromName(xmlNd.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xmlNd.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor2" Then
                    BottomRightColor.Color = Color.FromName(xmlNd.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next xmlNd
    End Sub

    ''' <summary>
    ''' Reloads ElriVo.xml, overwrites the value attributes of the same three keys read by
    ''' Configuraciones, and saves. Keys that are absent from the file are not added, so those
    ''' settings are simply not stored.
    ''' </summary>
    Private Sub RangoPedidosporArticulo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim ubicacion As [Assembly] = System.Reflection.Assembly.GetExecutingAssembly()
        Dim direcEjecutable As String = ubicacion.Location
        Dim carpeta As String = direcEjecutable
        carpeta = System.IO.Path.GetDirectoryName(direcEjecutable)
        Dim fXml As New System.IO.FileInfo(carpeta + "\ElriVo.xml")
        Dim xmlConexiones As New XmlDocument
        Dim xmlNd As XmlNode
        xmlConexiones.Load(fXml.FullName)
        For Each xmlNd In xmlConexiones("configuration")("Usuario")
            If xmlNd.Name = "add" Then
                If xmlNd.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuesto" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        xmlNd.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlNd.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xmlNd.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor1" Then
                    xmlNd.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xmlNd.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor2" Then
                    xmlNd.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next xmlNd
        ' The whole document is written back even when no key matched.
        xmlConexiones.Save(fXml.FullName)
    End Sub
    'asignar los colores a los controles
    Private Sub AsignarEventos(ByVal elControl As Control)
        'Agregando los eventos a los controles
        Dim funcionColores As New Funcion.Funcion
        ' Fonts are a quarter point above the global sizes: TAMANO1 for inputs and check boxes,
        ' TAMANO2 for labels and group boxes, TAMANO3 for buttons.
        Dim TamTitulo1 As Single = TAMANO1 + 0.25
        Dim TamTitulo2 As Single = TAMANO2 + 0.25
        Dim TamTitulo3 As Single = TAMANO3 + 0.25
        Dim TamTitulo4 As Single = TAMANO4 + 0.25
        Dim elemento As Control
        ' Only direct children are visited, which is why Load calls this again for GroupBox1 and
        ' GroupBox2. Types are matched by exact runtime type name, so a derived control type with
        ' another name keeps its designer look. Every visited child, styled or not, gets Salir on
        ' KeyPress.
        For Each elemento In elControl.Controls
            If elemento.GetType.Name = "TextBox" Or elemento.GetType.Name = "RadioButton" Or elemento.GetType.Name = "TxtConta" Or elemento.GetType.Name = "ComboBox" Then
                elemento.Font = New Font("Microsoft Sans Serif", TamTitulo1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each colour is split into red, green and blue by the Funcion helpers. CByte
                ' throws an overflow if any component comes back outside 0 to 255.
                elemento.ForeColor = Color.FromArgb(CByte(funcionColores.ColorRed(CONCOLOR1)), CByte(funcionColores.ColorGreen(CONCOLOR1)), CByte(funcionColores.ColorBlue(CONCOLOR1)))
            End If
            If elemento.GetType.Name = "Label" Or elemento.GetType.Name = "GroupBox" Then
                elemento.Font = New Font("Microsoft Sans Serif", TamTitulo2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = Color.FromArgb(CByte(funcionColores.ColorRed(CONCOLOR2)), CByte(funcionColores.ColorGreen(CONCOLOR2)), CByte(funcionColores.ColorBlue(CONCOLOR2)))
            End If
            If elemento.GetType.Name = "CheckBox" Then
                elemento.Font = New Font("Microsoft Sans Serif", TamTitulo1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = Color.FromArgb(CByte(funcionColores.ColorRed(CONCOLOR4)), CByte(funcionColores.ColorGreen(CONCOLOR4)), CByte(funcionColores.ColorBlue(CONCOLOR4)))
            End If
            If elemento.GetType.Name = "Button" Then
                elemento.Font = New Font("Microsoft Sans Serif", TamTitulo3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elemento.ForeColor = Color.FromArgb(CByte(funcionColores.ColorRed(CONCOLOR3)), CByte(funcionColores.ColorGreen(CONCOLOR3)), CByte(funcionColores.ColorBlue(CONCOLOR3)))
            End If
            'salir
            AddHandler elemento.KeyPress, AddressOf Me.Salir
        Next
    End Sub
    'procedimiento empleado para salir del formulario usando la tecla escape
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Escape. Other keys pass on untouched because e.Handled is never set
        ' here.
        Dim vKey As Short = Asc(e.KeyChar)
        If vKey = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the text in the WinPopup1 control, which appears and fades by itself. The Validated
    ''' handlers pass helper results straight in, so a result of "0" produces no popup.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then 'quiere deducir que si se devuelve un 0 no se desplega el menu
            WinPopup1.WinPopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Resets every criterion and refills all four combo boxes. It blanks Label10, whose caption
    ''' texto writes back, which is why Load and cmdLimpiar both call texto after this.
    ''' </summary>
    Public Sub Limpiar()
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""

        TextBox6.Text = ""
        TextBox5.Text = ""

        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TxtMoneda1.Text = ""
        TextBox13.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label6.Text = ""

        Label30.Text = ""
        Label31.Text = ""

        Label11.Text = ""
        Label12.Text = ""
        Label13.Text = ""
        Label5.Text = ""
        Label14.Text = ""
        ' campo_clave_tablas is a String, so this stores "0".
        campo_clave_tablas = 0
        ' Today's date becomes the upper date bound. During Load, MonedaCotizacion uses this box
        ' as the date for the exchange rate.
        TextBox13.Text = funFecha()
        TextBox6.Focus()
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True

        ' Clearing before refilling keeps repeated Limpiar calls from duplicating the entries.
        ComboBox1.Items.Clear()
        FlatComboBox1.Items.Clear()
        ComboBox3.Items.Clear()

        cargarcombobox1()
        cargarFlatComboBox1()
        cargarcombobox3()

        ' After sorting, index 0 is CODIGOORIGINAL, so that is the default first sort key.
        ' Criteria 2 and 3 start with nothing selected and add no ORDER BY terms.
        ComboBox1.SelectedIndex = 0
        FlatComboBox1.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1

        ComboBox1.Enabled = True
        FlatComboBox1.Enabled = True
        ComboBox3.Enabled = True

        Label10.Text = ""
        Label11.Text = ""

        ComboBox2.Items.Clear()
        ' cargarcombobox2 also resets ComboBox2.Tag to the code of the priority currency.
        cargarcombobox2()
        ComboBox2.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes captions, tooltips and the decimals of TxtMoneda1. Label16 is assigned twice, and the
    ''' later "Criterio 3" is what remains.
    ''' </summary>
    Public Sub texto()
        Me.Label7.Text = "Desde Fecha"
        Me.Label10.Text = "Hasta Fecha"
        Me.Label16.Text = "Estado "
        Me.Label17.Text = "Desde Moneda"
        Me.Label26.Text = "Hasta Moneda"
        Me.Label29.Text = "Desde Vendedor"
        Me.Label24.Text = "Hasta Vendedor"
        Me.Label20.Text = "Desde Producto"
        Me.Label25.Text = "Hasta Producto"
        Me.Label21.Text = "Desde Cliente"
        Me.Label27.Text = "Hasta Cliente"
        Me.Label22.Text = "Moneda"
        Me.Label23.Text = "Cotización"
        Me.CheckBox3.Text = "Listar todos"
        Me.GroupBox3.Text = "Moneda del informe"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Ver el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        Label1.Text = "Criterio 1"
        Label15.Text = "Criterio 2"
        Label16.Text = "Criterio 3"
        CheckBox4.Text = "Asc"
        CheckBox5.Text = "Asc"
        CheckBox6.Text = "Asc"
        cmdLimpiar1.Text = """"
        cmdLimpiar2.Text = """"
        cmdLimpiar3.Text = """"

    End Sub

    ''' <summary>
    ''' Setting Sorted after adding reorders the entries alphabetically: CODIGOORIGINAL, COLOR,
    ''' DESCRIPCION, TALLE. ArmarOrden matches these exact strings, so renaming an entry means
    ''' changing its Case too. The two lists below hold the same four entries.
    ''' </summary>
    Private Sub cargarcombobox1()
        ComboBox1.Items.Add("CODIGOORIGINAL")
        ComboBox1.Items.Add("DESCRIPCION")
        ComboBox1.Items.Add("COLOR")
        ComboBox1.Items.Add("TALLE")
        ComboBox1.Sorted = True
    End Sub

    Private Sub cargarFlatComboBox1()
        FlatComboBox1.Items.Add("CODIGOORIGINAL")
        FlatComboBox1.Items.Add("DESCRIPCION")
        FlatComboBox1.Items.Add("COLOR")
        FlatComboBox1.Items.Add("TALLE")
        FlatComboBox1.Sorted = True
    End Sub
    Private Sub cargarcombobox3()
        ComboBox3.Items.Add("CODIGOORIGINAL")
        ComboBox3.Items.Add("DESCRIPCION")
        ComboBox3.Items.Add("COLOR")
        ComboBox3.Items.Add("TALLE")

        ComboBox3.Sorted = True
    End Sub

    Private Function funFecha() As String
        'obtenemos la fecha del sistema en formato dd/MM/yyyy
        Dim fecha As String
        ' Day and month come out zero-padded to two digits and the year as four, so the result
        ' matches the slash layout that the date KeyPress handlers build and that CDate parses in
        ' the Validated handlers.
        fecha = Format(Now, "dd")
        fecha = fecha & "/" & Format(Now, "MM")
        fecha = fecha & "/" & Format(Now, "yyyy")
        Return fecha
    End Function

    Private Sub cargarcombobox2()
        ' Each row's DESMONEDA is added. The row with PRIORIDAD = 1 supplies the Tag code and the
        ' index to select; if several rows qualify, the last one wins. If none does, Tag stays "0"
        ' and the first entry is selected.
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox2.Tag = "0"
        Dim indice As Integer = 0

        While dr.Read() = True
            Dim pos As Integer = Me.ComboBox2.Items.Add(dr.Item("DESMONEDA"))
            If dr.Item("PRIORIDAD") = 1 Then
                ComboBox2.Tag = dr.Item("CODMONEDA")
                indice = pos
            End If
        End While
        dr.Close()
        ' Selecting needs at least one currency row; with none, this assignment throws.
        ComboBox2.SelectedIndex = indice
    End Sub
    ''' <summary>
    ''' Fetches the exchange rate of the currency in ComboBox2.Tag for the date in TextBox13 and
    ''' shows it in TxtMoneda1. It depends on both having been set first.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsmmoneda As New DataSet
            dsmmoneda = sentFuncion.Moneda_Cotizacion(EmpCodigo, ComboBox2.Tag, TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()
            ' Adding the binding copies the Cotizacion1Venta value of the dataset's Table into
            ' Text. Clearing the binding at once leaves that value without a live link to the
            ' dataset.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsmmoneda, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            ' The converted value is discarded. The conversion acts as a check: empty or
            ' non-numeric text throws and lands in the Catch.
            Dim moneda1 As Decimal = CType(TxtMoneda1.Text, Decimal)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Finally runs on both paths. When no rate exists for the date, the user sees the
            ' error box from the Catch and then this popup.
            If TxtMoneda1.Text.Length = 0 Then Mensaje("No existe una cotización cargada para la fecha " & TextBox13.Text & " , por favor ingrese una")
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. Limpiar fills the currency list, sets ComboBox2.Tag and puts the date in
    ''' TextBox13; texto restores captions that Limpiar blanked; DecimalMoneda and MonedaCotizacion
    ''' then read that Tag and date.
    ''' </summary>
    Private Sub RangoPedidosporArticulo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call AsignarEventos(Me.GroupBox1)
        Call AsignarEventos(Me.GroupBox2)

        Limpiar()
        texto()
        Configuraciones()
        DecimalMoneda()
        MonedaCotizacion()
    End Sub

    Public Sub buscar_tabla(ByVal nombre_tabla As String, _
        ByVal nombre_campo_descripcion As String, _
        ByVal nombre_campo_codigo As String, _
        ByVal nombre_campo_numcodigo As String, _
        Optional ByVal orden As Long = 0)

        Dim FormBuscarCodigo As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        ' The key is reset first so that a cancelled dialog leaves 0, which every * handler tests.
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        FormBuscarCodigo.Text = nombre_tabla
        FormBuscarCodigo.ShowDialog()
        ' Only an OK result copies the CodBuscar of the selected record. Any other result keeps
        ' the key at 0.
        If FormBuscarCodigo.DialogResult = DialogResult.OK Then
            Dim registro_seleccionado As parametros
            registro_seleccionado = FormBuscarCodigo.ResultadoBusqueda
            campo_clave_tablas = registro_seleccionado.CodBuscar
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is released here.
        FormBuscarCodigo.Dispose()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
        Call texto()
    End Sub

    ''' <summary>
    ''' Both builders reset and refill the shared condition and order fields before Informe is
    ''' called, so these three calls must stay in this order.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click

        Call ArmarCondicion()
        Call ArmarOrden()
        Call Informe()
    End Sub
    ''' <summary>
    ''' All three fragments are emptied first so nothing from an earlier run survives. With
    ''' CheckBox3 checked they stay empty and no range applies. Each range is passed as a column
    ''' name, the from and to boxes, and 10, followed by 1 for date columns and 0 for the others.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionesVenta = ""
        condicionesxx = ""

        If CheckBox3.Checked = False Then

            'armado de condicion de fecha desde hasta
            'Condicion Presupuesto
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, _
                                                                "PV.FECHAPRESUPUESTO", _
                                                                TextBox2, TextBox13, 10, 1)
            'Condicion Venta
            condicionesVenta = sentFuncion.armar_condiciones_informe(condicionesVenta, _
                                                               "V.FECHAVENTA", _
                                                               TextBox2, TextBox13, 10, 1)
            'Condicion Presupuesto Extras
            condicionesxx = sentFuncion.armar_condiciones_informe(condicionesxx, _
                                                                "PVX.FECHAPRESUPUESTO", _
                                                                TextBox2, TextBox13, 10, 1)
            'armado de condicion de vendedor desde hasta
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, _
                                                                "VE.NUMVENDEDOR", _
                                                                TextBox6, TextBox5, 10, 0)
            'armado de condicion de cliente desde hasta
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, _
                                                                "CL.NUMCLIENTE", _
                                                                TextBox7, TextBox10, 10, 0)
            'armado de condicion de cliente desde hasta
            condicionesVenta = sentFuncion.armar_condiciones_informe(condicionesVenta, _
                                                                "CL.NUMCLIENTE", _
                                                                TextBox7, TextBox10, 10, 0)

            'agregado de condicion de producto codigo de barra desde hasta
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                ' The barcode range is added by hand with any single quote doubled. For example, a
                ' from value of A'1 and an empty to box take the second branch and add AND
                ' P.CODIGOBARRA >= 'A''1' with a trailing space. This range is added only to
                ' condiciones.
                condiciones = condiciones + "AND P.CODIGOBARRA >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' AND P.CODIGOBARRA <= '" + TextBox12.Text.Trim.Replace("'", "''") + "' "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones + "AND P.CODIGOBARRA >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones + "AND P.CODIGOBARRA <= '" + TextBox12.Text.Trim.Replace("'", "''") + "' "
            End If


            'armado de condicion de moneda desde hasta
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, _
                                                                "M.NUMMONEDA", _
                                                                TextBox4, TextBox11, 10, 0)

        End If

    End Sub
    ''' <summary>
    ''' Maps each sort combo to a column name, drops repeated columns and builds the clause. Sort
    ''' direction is ascending when the matching Asc check box is ticked and DESC otherwise.
    ''' </summary>
    Public Sub ArmarOrden()
        orden = ""
        Dim scriterio1 As String = ""
        Dim scriterio2 As String = ""
        Dim scriterio3 As String = ""
        Select Case ComboBox1.SelectedItem
            Case "CODIGOORIGINAL"
                scriterio1 = "CODIGOORIGINAL"
            Case "DESCRIPCION"
                scriterio1 = "DESPRODUCTO"
            Case "COLOR"
                scriterio1 = "DESCOLOR"
            Case "TALLE"
                scriterio1 = "DESTALLE"
        End Select

        Select Case FlatComboBox1.SelectedItem
            Case "CODIGOORIGINAL"
                scriterio2 = "CODIGOORIGINAL"
            Case "DESCRIPCION"
                scriterio2 = "DESPRODUCTO"
            Case "COLOR"
                scriterio2 = "DESCOLOR"
            Case "TALLE"
                scriterio2 = "DESTALLE"
        End Select

        Select Case ComboBox3.SelectedItem
            Case "CODIGOORIGINAL"
                scriterio3 = "CODIGOORIGINAL"
            Case "DESCRIPCION"
                scriterio3 = "DESPRODUCTO"
            Case "COLOR"
                scriterio3 = "DESCOLOR"
            Case "TALLE"
                scriterio3 = "DESTALLE"
        End Select
        'para sacar la duplicidad
        Select Case scriterio2
            ' A criterion equal to an earlier one is blanked, so a column appears only once in
            ' ORDER BY.
            Case scriterio1
                scriterio2 = ""
        End Select
        Select Case scriterio3
            Case scriterio1
                scriterio3 = ""
            Case scriterio2
                scriterio3 = ""
        End Select
        Dim primera_condicion As Boolean = False
        ' Nothing is emitted unless criterion 1 is set, even when 2 or 3 are chosen. Example:
        ' DESCRIPCION with Asc ticked, COLOR with Asc unticked, and DESCRIPCION again as criterion
        ' 3 gives " ORDER BY  DESPRODUCTO, DESCOLOR  DESC".
        If Trim(scriterio1).Length <> 0 Then
            orden = orden + " ORDER BY "
            If Trim(scriterio1).Length <> 0 Then
                orden = orden + " " + scriterio1 & ""
                If CheckBox4.Checked = False Then
                    orden = orden + " DESC"
                End If
            End If
            If Trim(scriterio2).Length <> 0 Then
                orden = orden + ", " + scriterio2 + " "
                If CheckBox5.Checked = False Then
                    orden = orden + " DESC"
                End If
            End If

            If Trim(scriterio3).Length <> 0 Then
                orden = orden + ", " + scriterio3 + " "
                If CheckBox6.Checked = False Then
                    orden = orden + " DESC"
                End If
            End If
        End If
    End Sub
    ' eventos de control
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress


        ' Only slash, digits, Backspace, Enter and * get through. Any other key sets vKey to 0,
        ' and the final check marks it handled so it is neither typed nor beeped.
        Dim vKey As Short = Asc(e.KeyChar)
        Dim sNumeros As Object
        sNumeros = "/0123456789" & vbBack & vbCr & "*"
        If InStr(sNumeros, Chr(vKey)) = 0 Then
            'si el numero ingresado no es un numero valido lo anulo
            vKey = 0
        Else
            'cuando ingresa la barra / se completan los dos ceros
            If vKey >= 48 And vKey <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
                ' A key typed after the second or fifth character first gets a slash appended, so
                ' typing 0, 5, 0, 3 gives "05/03". Backspace and '/' are left alone.
                TextBox2.AppendText("/")
            End If
            If vKey = 13 Then
                TextBox13.Focus()
            End If
            'si presiona la tecla * muestra la fecha del sistema
            If vKey = 42 Then
                ' * replaces the box content with today's date.
                TextBox2.Text = funFecha()
            End If
        End If
        'esta linea sirve para que no haga el sonido cuando ingresa algo diferente a un numero
        If vKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the lower date box but without the * shortcut. Enter moves to the Mostrar
    ''' button, which ends the Enter chain through the range boxes.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim vKey As Short = Asc(e.KeyChar)
        Dim sNumeros As Object
        sNumeros = "/0123456789" & vbBack & vbCr
        If InStr(sNumeros, Chr(vKey)) = 0 Then
            'si el numero ingresado no es un numero valido lo anulo
            vKey = 0
        Else
            'cuando ingresa la barra / se completan los dos ceros
            If vKey >= 48 And vKey <= 57 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) Then
                TextBox13.AppendText("/")
            End If
            If vKey = 13 Then
                cmdMostrar.Focus()
            End If
        End If

        'esta linea sirve para que no haga el sonido cuando ingresa algo diferente a un numero
        If vKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the upper barcode box. * opens the product lookup, fills this box with the
    ''' chosen product's CODIGOBARRA and Label4 with its description, or clears both on cancel.
    ''' </summary>
    Private Sub TextBox3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim vKey As Short = Asc(e.KeyChar)
        If vKey = 13 Then
            TextBox12.Focus()
        End If
        If vKey = 42 Then
            vKey = 0
            buscar_tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", 0)
            If campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label4.Text = ""
            Else
                TextBox3.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                Label4.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)

                ' A description lookup that returns "0" is shown as blank.
                If Label4.Text = "0" Then
                    Label4.Text = ""
                End If

            End If
        End If
        ' The * key was set to 0 above, so it is swallowed here and never reaches the box.
        If vKey = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the lower barcode box, filling TextBox12 and Label12. Enter moves on to the
    ''' currency range.
    ''' </summary>
    Private Sub TextBox12_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim vKey As Short = Asc(e.KeyChar)
        If vKey = 13 Then
            TextBox4.Focus()
        End If
        If vKey = 42 Then
            vKey = 0
            buscar_tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", 0)
            If campo_clave_tablas = 0 Then
                TextBox12.Tag = 0
                TextBox12.Text = ""
                Label12.Text = ""
            Else
                TextBox12.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                Label12.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)

                If Label12.Text = "0" Then
                    Label12.Text = ""
                End If
            End If
        End If
        If vKey = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Currency lookup by MONEDA: the box gets NUMMONEDA and Label5 gets DESMONEDA. Enter moves to
    ''' the upper currency box.
    ''' </summary>
    Private Sub TextBox4_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim vKey As Short = Asc(e.KeyChar)
        If vKey = 13 Then
            TextBox11.Focus()
        End If
        If vKey = 42 Then
            vKey = 0
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 0)
            If campo_clave_tablas = 0 Then
                TextBox4.Tag = 0
                TextBox4.Text = ""
                Label5.Text = ""
            Else
                TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                Label5.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)

                If Label5.Text = "0" Then
                    Label5.Text = ""
                End If
            End If
        End If
        If vKey = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same currency lookup for the upper bound. Enter returns to the lower date box.
    ''' </summary>
    Private Sub TextBox11_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim vKey As Short = Asc(e.KeyChar)
        If vKey = 13 Then
            TextBox2.Focus()
        End If
        If vKey = 42 Then
            vKey = 0
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 0)
            If campo_clave_tablas = 0 Then
                TextBox11.Tag = 0
                TextBox11.Text = ""
                Label13.Text = ""
            Else
                TextBox11.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)
                Label13.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", campo_clave_tablas, EmpCodigo)

                If Label13.Text = "0" Then
                    Label13.Text = ""
                End If
            End If
        End If
        If vKey = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Client lookup shows the label as trimmed surname, comma, and first name, built by the SQL
    ''' expression passed as the description column. The box gets NUMCLIENTE.
    ''' </summary>
    Private Sub TextBox7_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim vKey As Short = Asc(e.KeyChar)
        If vKey = 13 Then
            TextBox10.Focus()
        End If
        If vKey = 42 Then
            vKey = 0
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", 0)
            If campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label6.Text = ""
            Else
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                'ojo corregir en la base
                Label6.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                If Label6.Text = "0" Then
                    Label6.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If vKey = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same client lookup for the upper bound. Enter moves on to the barcode range.
    ''' </summary>
    Private Sub TextBox10_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim vKey As Short = Asc(e.KeyChar)
        If vKey = 13 Then
            TextBox3.Focus()
        End If
        If vKey = 42 Then
            vKey = 0

            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", 0)
            If campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label14.Text = ""
            Else
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                'ojo corregir en la base
                Label14.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                If Label14.Text = "0" Then
                    Label14.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If vKey = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The arrow keys follow the same ring as Enter, so Up returns to the previous range box.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Down does nothing in the upper date box.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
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
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' CDate rewrites the text in normalised date form. Text that does not parse throws, which
    ''' shows a popup and puts focus back. A lower bound later than a non-empty upper bound only
    ''' warns; the text is kept.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length <> 0 Then
            Try
                TextBox2.Text = CDate(TextBox2.Text)
                If TextBox13.Text.Trim.Length <> 0 Then
                    If CDate(TextBox13.Text) < CDate(TextBox2.Text) Then
                        Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..")
                        TextBox2.Focus()
                    End If
                End If

            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox2.Focus()
            Finally

            End Try

        End If
    End Sub


    ''' <summary>
    ''' Mirror of the lower date check, comparing from the upper bound's side.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length <> 0 Then
            Try
                TextBox13.Text = CDate(TextBox13.Text)
                If TextBox2.Text.Trim.Length <> 0 Then
                    If CDate(TextBox2.Text) > CDate(TextBox13.Text) Then
                        Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        TextBox13.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox13.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the description label from the entered barcode, then re-checks the whole from/to pair.
    ''' The upper box's handler runs the same pair check, so editing either end re-validates the
    ''' range. The helpers' returned text goes to Mensaje.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox3, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else
            Label4.Text = ""
        End If
    End Sub

    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox12, Label12, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else
            Label12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same label fill and pair check for the currency range, using NUMMONEDA and DESMONEDA.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox4, Label5, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox4, TextBox11))
        Else
            Label5.Text = ""
        End If
    End Sub

    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox11, Label13, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox4, TextBox11))
        Else
            Label13.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same label fill and pair check for the client range, with the surname-and-name expression as
    ''' the description.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label6.Text = ""
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Clears the currency selection and focuses the list.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ComboBox2.SelectedIndex = -1
        ComboBox2.Focus()

    End Sub

    ''' <summary>
    ''' Up goes to the rate box and Down to the upper client box.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Reads DECIMALES for the currency in ComboBox2.Tag. Zero means a currency without decimals.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ComboBox2.Tag, EmpCodigo)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim vKey As Short = Asc(e.KeyChar)

        If vKey = 13 Then
        End If
    End Sub
    ''' <summary>
    ''' Turns the selected currency description back into its CODMONEDA through Validar_Tabla. It
    ''' then refreshes the decimals and the rate, both of which read that Tag. An empty selection
    ''' does nothing.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ComboBox2.Text.Trim.Length <> 0 Then
            ComboBox2.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox2.Text, EmpCodigo)

            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
    Private Sub Label31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label31.Click
    End Sub
    ''' <summary>
    ''' Vendor lookup. Unlike the other range boxes, a confirmed choice also keeps the key in Tag.
    ''' The box gets NUMVENDEDOR and Label30 gets DESVENDEDOR.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim vKey As Short = Asc(e.KeyChar)
        If vKey = 13 Then
            TextBox5.Focus()
        End If
        If vKey = 42 Then
            vKey = 0
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", 0)
            If campo_clave_tablas = 0 Then
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label30.Text = ""
            Else
                TextBox6.Tag = campo_clave_tablas
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                Label30.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                If Label30.Text = "0" Then
                    Label30.Text = ""
                End If

            End If
            e.Handled = True
        End If
        If vKey = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same vendor lookup for the upper bound. Enter moves on to the client range.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim vKey As Short = Asc(e.KeyChar)
        If vKey = 13 Then
            TextBox7.Focus()
        End If
        If vKey = 42 Then
            vKey = 0

            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", 0)
            If campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label31.Text = ""
            Else
                TextBox5.Tag = campo_clave_tablas
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                If Label31.Text = "0" Then
                    Label31.Text = ""
                End If

            End If
            e.Handled = True
        End If
        If vKey = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same label fill and pair check for the vendor range.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox6, Label30, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label30.Text = ""
        End If

    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then
            Me.Mensaje(sentFuncion.descripcion_rango(TextBox5, Label31, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Me.Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label31.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Up leaves focus on this box, since it starts the navigation ring.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up goes back to the lower vendor box and Down to the lower client box.
    ''' </summary>
    Private Sub TextBox5_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' No action on text change; the date boxes are checked in their Validated handlers instead.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
End Namespace

' Collects range filters for dates, sellers, clients, product barcodes and currency numbers, plus
' up to three sort criteria and a report currency, and turns them into SQL filter and ORDER BY
' fragments for a report. On load it styles the controls, clears and captions the fields, reads
' window and colour settings from ElriVo.xml, and loads the report currency's decimals and
' exchange rate. On closing it writes those settings back. Typing "*" in a range box opens a
' lookup dialog through buscar_tabla, which leaves the chosen key in campo_clave_tablas for the
' caller to turn into a code and a description. Mostrar runs ArmarCondicion, then ArmarOrden, then
' Informe, which share the condiciones, condicionesVenta, condicionesxx and orden fields.
Imports System.Xml
Namespace stock
Partial Public Class RangoPedidosporClienteArticulo
    Dim SentInformes As SentInformes.Informes = New SentInformes.Informes
    Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion
    ''' <summary>
    ''' Filter fragments rebuilt by ArmarCondicion on every Mostrar click. condiciones carries every
    ''' range; condicionesVenta and condicionesxx carry only the date range, written against the V
    ''' and PVX aliases.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionesVenta As String = ""
    Dim condicionesxx As String = ""
    ''' <summary>
    ''' Sort fragment rebuilt by ArmarOrden. When it is not empty it starts with ", ", so it can
    ''' follow other sort columns.
    ''' </summary>
    Dim orden As String = ""
    ''' <summary>
    ''' Set by DecimalMoneda from the report currency held in ComboBox2.Tag. canDecimales is 0 for a
    ''' currency with no decimals and CANDECIMALESIMPORTE otherwise.
    ''' </summary>
    Dim decimales As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' Key returned by the last lookup dialog, kept as a string. buscar_tabla resets it to "0"
    ''' before each dialog, and the KeyPress handlers compare it with 0 to detect a cancelled
    ''' search.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim ann As Funcion.Sistema = New Funcion.Sistema
    Dim CargarDatos As Boolean = True
    Dim ds As DataSet = New DataSet
    Dim DsMover As DataSet = New DataSet
    ''' <summary>
    ''' Reader shared with cargarcombobox2, which opens it and closes it within one call.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to ElriVo.xml on closing. They hold values
    ''' only after a ColorChanged event has fired.
    ''' </summary>
    Private Color1, Color2 As String
    Private mostrar As Boolean = True
    ''' <summary>
    ''' Repaints so the gradient uses the new colour at once, then stores both colour names as text
    ''' for the closing handler to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the plain background with a diagonal gradient over the whole client area.
    ''' Exceptions are swallowed so painting never raises; for example, the gradient brush
    ''' constructor rejects an empty rectangle, which can occur while the window is minimized.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As System.Drawing.Brush = Nothing
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush( _
            Me.ClientRectangle, _
            TopLeftColor.Color, _
            BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch ex As Exception
        Finally
            ' Disposing in Finally releases the brush's GDI resources on both the success path and
            ' the failure path.
            If Not br Is Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched over ClientRectangle, so a size change must repaint the whole
    ''' form, not only the newly exposed strip.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads window state and gradient colours from ElriVo.xml beside the executing assembly. Only
    ''' "add" nodes under configuration/Usuario are examined. A value of "1" maximizes the window;
    ''' any other value restores it.
    ''' </summary>
    Sub Configuraciones()
        Dim assembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim codeBase As String = assembly.Location
        Dim path As String = codeBase

        ' The settings file is looked up in the folder of the running assembly, not in the current
        ' working directory.
        path = IO.Path.GetDirectoryName(codeBase)

        Dim fic As New IO.FileInfo(path + "\ElriVo.xml")
        Dim xml As New Xml.XmlDocument
        xml.Load(fic.FullName)
        ' Requires a configuration root with a Usuario child. If either is absent, the indexer
        ' returns Nothing and the loop raises before any setting is applied.
        For Each noo As Xml.XmlNode In xml("configuration")("Usuario")
            If noo.Name = "add" Then
                ' Every "add" node must carry both key and value attributes, because GetNamedItem
                ' returns Nothing for a missing one and reading .Value then fails.
                If noo.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuesto" Then
                    If noo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If noo.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor1" Then
                    ' Color.FromName does not raise on an unknown name; it returns a colour whose
                    ' ARGB components are all zero.
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(noo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If noo.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(noo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the same three keys back to ElriVo.xml. Only entries already present are updated,
    ''' and a missing key is not created. The file is loaded again here, so other entries edited
    ''' elsewhere are preserved.
    ''' </summary>
    Private Sub RangoPedidosporClienteArticulo_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim assembly As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        Dim codeBase As String = assembly.Location
        Dim path As String = codeBase

        path = IO.Path.GetDirectoryName(codeBase)

        Dim fic As New IO.FileInfo(path + "\ElriVo.xml")
        Dim xml As New Xml.XmlDocument
        xml.Load(fic.FullName)
        For Each noo As Xml.XmlNode In xml("configuration")("Usuario")
            If noo.Name = "add" Then
                If noo.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuesto" Then
                    ' Minimized and Normal are both stored as "0", so the next Configuraciones
                    ' call restores the window to normal in either case.
                    If Me.WindowState = FormWindowState.Maximized Then
                        noo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        noo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If noo.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor1" Then
                    noo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If noo.Attributes.GetNamedItem("key").Value = "MovimientoProductosPresupuestoColor2" Then
                    noo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If

        Next
        ' Overwrites the file in place with the reloaded document plus these three edits.
        xml.Save(fic.FullName)
    End Sub

    ''' <summary>
    ''' Styles only the direct children of elControl, which is why Load calls it separately for the
    ''' form and for both group boxes. Controls are matched by exact runtime type name, so a
    ''' subclass under another name keeps its designer font. Each font is the shared TAMANO size
    ''' plus a quarter point, and each colour comes from a CONCOLOR value split into red, green and
    ''' blue.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion
        Dim TamanoLetra1 As Single = TAMANO1 + 0.25
        Dim TamanoLetra2 As Single = TAMANO2 + 0.25
        Dim TamanoLetra3 As Single = TAMANO3 + 0.25
        Dim TamanoLetra4 As Single = TAMANO4 + 0.25
        For Each con As Control In elControl.Controls
            If con.GetType.Name = "TextBox" Or con.GetType.Name = "RadioButton" Or con.GetType.Name = "TxtConta" Or con.GetType.Name = "ComboBox" Then
                con.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                con.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            If con.GetType.Name = "Label" Or con.GetType.Name = "GroupBox" Then
                con.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                con.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            If con.GetType.Name = "CheckBox" Then
                con.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                con.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If

            If con.GetType.Name = "Button" Then
                con.Font = New System.Drawing.Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                con.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
            ' Every direct child gets the Escape handler, whether or not it matched a type above.
            ' Calling this twice on the same container registers the handler twice.
            AddHandler con.KeyPress, AddressOf Salir
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Key code 27 is Escape; any other key passes through unchanged.
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then Me.Close()
    End Sub

    ''' <summary>
    ''' Shows text in the fading popup. The string "0" means there is nothing to show, so results
    ''' from descripcion_rango and validacion_rango_informe can be passed straight in.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)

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
    ''' Resets every criterion. The end date is set to today, the sort boxes default to ascending,
    ''' and the currency list is reloaded, which selects the priority currency again.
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
        ' The date is set before the currency list is loaded, because the selection made by
        ' cargarcombobox2 can fire ComboBox2_SelectedIndexChanged, and that handler reads this
        ' date to fetch the exchange rate.
        TextBox13.Text = funFecha()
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
        ' Lists are cleared before each reload because the load methods only add items; without
        ' the Clear each reset would duplicate every entry.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        Call cargarcombobox1()
        Call cargarcombobox2()
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        campo_clave_tablas = CStr(0)
        TextBox13.Text = funFecha()
        TextBox6.Focus()
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True
        ComboBox1.Items.Clear()
        FlatComboBox1.Items.Clear()
        ComboBox3.Items.Clear()
        Call cargarcombobox1()
        Call cargarFlatComboBox1()
        Call cargarcombobox3()
        ' The lists are sorted, so index 0 is CODIGOORIGINAL, the alphabetically first key. The
        ' second and third criteria start empty, and ArmarOrden then sorts on that single column.
        ComboBox1.SelectedIndex = 0
        FlatComboBox1.SelectedIndex = -1
        ComboBox3.SelectedIndex = -1
        ComboBox1.Enabled = True
        FlatComboBox1.Enabled = True
        ComboBox3.Enabled = True

        Label10.Text = ""
        Label11.Text = ""

        ComboBox2.Items.Clear()
        cargarcombobox2()
        ComboBox2.Enabled = True
    End Sub

    Public Sub texto()
        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label16.Text = "Estado "
        Label17.Text = "Desde Moneda"
        Label26.Text = "Hasta Moneda"
        Label29.Text = "Desde Vendedor"
        Label24.Text = "Hasta Vendedor"
        Label20.Text = "Desde Producto"
        Label25.Text = "Hasta Producto"
        Label21.Text = "Desde Cliente"
        Label27.Text = "Hasta Cliente"
        Label22.Text = "Moneda"
        Label23.Text = "Cotización"
        CheckBox3.Text = "Listar todos"
        GroupBox3.Text = "Moneda del informe"

        ' The exchange-rate box shows amounts with the shared import-decimal count, whatever the
        ' selected currency is.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE

        cmdMostrar.Text = "&Mostrar"
        Me.Tool.SetToolTip(Me.cmdMostrar, "Ver el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")
        Label1.Text = "Criterio 1"
        Label15.Text = "Criterio 2"
        Label16.Text = "Criterio 3"
        CheckBox4.Text = "Asc"
        CheckBox5.Text = "Asc"
        CheckBox6.Text = "Asc"
        ' Chr(34) is the double quote character, used as the caption of the three small buttons.
        cmdLimpiar1.Text = Chr(34)
        cmdLimpiar2.Text = Chr(34)
        cmdLimpiar3.Text = Chr(34)
    End Sub

    ''' <summary>
    ''' Items are display keys that ArmarOrden maps to column names. Because Sorted is set after
    ''' adding, item order is alphabetical and does not follow the order of the Add calls.
    ''' </summary>
    Private Sub cargarcombobox1()
        Me.ComboBox1.Items.Add("CODIGOORIGINAL")
        Me.ComboBox1.Items.Add("DESCRIPCION")
        Me.ComboBox1.Items.Add("COLOR")
        Me.ComboBox1.Items.Add("TALLE")
        Me.ComboBox1.Sorted = True
    End Sub

    Private Sub cargarFlatComboBox1()
        Me.FlatComboBox1.Items.Add("CODIGOORIGINAL")
        Me.FlatComboBox1.Items.Add("DESCRIPCION")
        Me.FlatComboBox1.Items.Add("COLOR")
        Me.FlatComboBox1.Items.Add("TALLE")
        Me.FlatComboBox1.Sorted = True
    End Sub

    Private Sub cargarcombobox3()
        Me.ComboBox3.Items.Add("CODIGOORIGINAL")
        Me.ComboBox3.Items.Add("DESCRIPCION")
        Me.ComboBox3.Items.Add("COLOR")
        Me.ComboBox3.Items.Add("TALLE")
        Me.ComboBox3.Sorted = True
    End Sub

    ''' <summary>
    ''' Builds today's date as dd/MM/yyyy from three separate Format calls; day 5 of month 3 gives
    ''' "05/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim cadena As String
        cadena = Format(Now(), "dd")
        cadena = cadena & "/" & Format(Now(), "MM")
        cadena = cadena & "/" & Format(Now(), "yyyy")
        funFecha = cadena
    End Function
    ''' <summary>
    ''' Fills the report currency list with descriptions and leaves in Tag the CODMONEDA of the row
    ''' whose PRIORIDAD is 1. If no row has that priority, Tag stays "0" and index 0 is selected. If
    ''' several rows have it, the last one wins.
    ''' </summary>
    Private Sub cargarcombobox2()
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox2.Tag = "0"
        Dim indice As Integer = 0
        Do While dr.Read()
            Dim pos As Integer = Me.ComboBox2.Items.Add(dr("DESMONEDA"))
            If dr("PRIORIDAD") = 1 Then
                ComboBox2.Tag = dr("CODMONEDA")
                indice = pos
            End If
        Loop
        ' The reader is closed before the selection changes, so it is not left open while the
        ' SelectedIndexChanged handler runs its own lookups.
        dr.Close()
        Me.ComboBox2.SelectedIndex = indice
    End Sub

    ''' <summary>
    ''' Loads the selling exchange rate of the currency in ComboBox2.Tag for the date in TextBox13
    ''' and shows it in TxtMoneda1.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As DataSet = New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, ComboBox2.Tag, TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()
            ' The binding copies Cotizacion1Venta from the first row of "Table" into the text. It
            ' is removed right away, so the box keeps the value without a live link back to the
            ' DataSet.
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            ' Converting to Decimal raises when the text is not numeric. For example, when no rate
            ' row exists the text is empty, the Catch shows the error box, and the Finally then
            ' shows the missing-rate popup.
            Dim b As Decimal = TxtMoneda1.Text
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)

        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Finally runs on both paths, so a missing rate always prompts the user, even after an
            ' error.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox13.Text & " , por favor ingrese una")
            Else
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The order matters. Styling runs first. Limpiar loads the lists and sets ComboBox2.Tag. texto
    ''' sets the captions and the amount decimals. Configuraciones applies the saved window state
    ''' and colours. The decimals and the rate are then loaded again for the priority currency.
    ''' </summary>
    Private Sub RangoPedidosporClienteArticulo_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox2)
        Me.Limpiar()
        Me.texto()
        Me.Configuraciones()
        Me.DecimalMoneda()
        MonedaCotizacion()
    End Sub

    ''' <summary>
    ''' Runs the modal search dialog for one table. The table and column names are stored in the
    ''' shared CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus variables before the
    ''' dialog opens. Only an OK result replaces the "0" left in campo_clave_tablas.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim co As BuscarCodigo = New BuscarCodigo
        Dim sentFuncion As Funcion.Funcion = New Funcion.Funcion
        campo_clave_tablas = CStr(0)
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        co.Text = nombre_tabla
        co.ShowDialog()
        If co.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim r As parametros = co.ResultadoBusqueda
            campo_clave_tablas = r.CodBuscar
        End If
        ' ShowDialog does not dispose the form when it closes, so the dialog is disposed here
        ' after its result has been read.
        co.Dispose()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Me.Limpiar()
        Me.texto()
    End Sub

    ''' <summary>
    ''' Both fragments must be rebuilt before Informe runs, so that it uses the current criteria and
    ''' not those of the previous click.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        ArmarOrden()
        Informe()
    End Sub

    ''' <summary>
    ''' Maps each sort combo to a column and drops repeats. For example, DESCRIPCION ascending, then
    ''' COLOR with CheckBox5 unchecked, and no third choice, gives ", DESPRODUCTO, DESCOLOR  DESC".
    ''' </summary>
    Sub ArmarOrden()
        orden = ""
        Dim seleccion1, seleccion2, seleccion3 As String
        seleccion1 = ""
        seleccion2 = ""
        seleccion3 = ""
        Select Case ComboBox1.SelectedItem
            Case "CODIGOORIGINAL"
                seleccion1 = "CODIGOORIGINAL"
            Case "DESCRIPCION"
                seleccion1 = "DESPRODUCTO"
            Case "COLOR"
                seleccion1 = "DESCOLOR"
            Case "TALLE"
                seleccion1 = "DESTALLE"
        End Select
        Select Case FlatComboBox1.SelectedItem
            Case "CODIGOORIGINAL"
                seleccion2 = "CODIGOORIGINAL"
            Case "DESCRIPCION"
                seleccion2 = "DESPRODUCTO"
            Case "COLOR"
                seleccion2 = "DESCOLOR"
            Case "TALLE"
                seleccion2 = "DESTALLE"
        End Select
        Select Case ComboBox3.SelectedItem
            Case "CODIGOORIGINAL"
                seleccion3 = "CODIGOORIGINAL"
            Case "DESCRIPCION"
                seleccion3 = "DESPRODUCTO"
            Case "COLOR"
                seleccion3 = "DESCOLOR"
            Case "TALLE"
                seleccion3 = "DESTALLE"
        End Select
        ' A second criterion equal to the first is cleared, so the same column never appears
        ' twice.
        Select Case seleccion2
            Case seleccion1
                seleccion2 = ""
        End Select
        ' The third criterion is cleared if it matches either earlier choice. If the second was
        ' already cleared above, this compares against "", which only matches an empty third
        ' choice.
        Select Case seleccion3
            Case seleccion1
                seleccion3 = ""
            Case seleccion2
                seleccion3 = ""
        End Select

        Dim R As Boolean = False
        ' Nothing is appended unless the first criterion is chosen. Second and third choices are
        ' ignored while the first is empty, and orden stays "".
        If Trim(seleccion1).Length <> 0 Then
            If Trim(seleccion1).Length <> 0 Then
                orden = orden & ", " & seleccion1 & ""
                If CheckBox4.Checked = False Then orden = orden & " DESC"
            End If
            If Trim(seleccion2).Length <> 0 Then
                orden = orden & ", " & seleccion2 & " "
                If CheckBox5.Checked = False Then orden = orden & " DESC"
            End If
            If Trim(seleccion3).Length <> 0 Then
                orden = orden & ", " & seleccion3 & " "
                If CheckBox6.Checked = False Then orden = orden & " DESC"
            End If
        End If
    End Sub

    Private Sub ArmarCondicion()

        condiciones = ""
        condicionesVenta = ""
        condicionesxx = ""
        If CheckBox3.Checked = False Then
            ' The same date range, from TextBox2 to TextBox13, is applied to three table aliases,
            ' so each query that uses a different date column is filtered alike.
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "PV.FECHAPRESUPUESTO", TextBox2, TextBox13, 10, 1)
            condicionesVenta = sentFuncion.armar_condiciones_informe(condicionesVenta, "V.FECHAVENTA", TextBox2, TextBox13, 10, 1)
            condicionesxx = sentFuncion.armar_condiciones_informe(condicionesxx, "PVX.FECHAPRESUPUESTO", TextBox2, TextBox13, 10, 1)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "VE.NUMVENDEDOR", TextBox6, TextBox5, 10, 0)
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "CL.NUMCLIENTE", TextBox7, TextBox10, 10, 0)
            ' Barcodes are compared as quoted strings, with single quotes doubled to keep each
            ' literal intact. Each bound is added only when filled in; for example, "A1" with an
            ' empty upper box gives "AND P.CODIGOBARRA >= 'A1' ".
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND P.CODIGOBARRA <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then condiciones = condiciones & "AND P.CODIGOBARRA >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
            If TextBox3.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then condiciones = condiciones & "AND P.CODIGOBARRA <= '" & TextBox12.Text.Trim.Replace("'", "''") & "' "
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "M.NUMMONEDA", TextBox4, TextBox11, 10, 0)
        End If

    End Sub

    ''' <summary>
    ''' Accepts only digits, "/", Backspace, Enter and "*". A slash is appended before the key when
    ''' the text is 2 or 5 characters long, so typing 0,5,0,3 gives "05/03".
    ''' Backspace, a typed slash or Enter adds no slash. "*" fills in today's date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim keySep As [String]
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keySep = "/0123456789" & Chr(8) & Chr(13) & "*"
        ' Any key outside the allowed set zeroes keyAscii, and the check at the end then marks the
        ' event handled, so the character is never typed.
        If InStr(keySep, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            ' Codes 8, 47 and 13 are Backspace, "/" and Enter. The slash is added before the typed
            ' digit is inserted, so the digit lands after it.
            If keyAscii <> 8 And keyAscii <> 47 And keyAscii <> 13 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
                TextBox2.AppendText("/")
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
    ''' Same date entry rules as TextBox2, but without the "*" shortcut. Enter jumps to the Mostrar
    ''' button, which ends the Enter chain.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim keySep As [String]
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        keySep = "/0123456789" & Chr(8) & Chr(13)
        If InStr(keySep, Chr(keyAscii)) = 0 Then
            keyAscii = 0
        Else
            If keyAscii <> 8 And keyAscii <> 47 And keyAscii <> 13 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) Then
                TextBox13.AppendText("/")
            End If
            If keyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on along the chain TextBox6, TextBox5, TextBox7, TextBox10, TextBox3, TextBox12,
    ''' TextBox4, TextBox11, TextBox2, TextBox13. "*" opens the product search.
    ''' </summary>
    Private Sub TextBox3_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox12.Focus()
        End If
        If keyAscii = 42 Then
            ' Zeroing the code makes the final check mark the key handled, so the "*" itself is
            ' not typed into the box.
            keyAscii = CShort(0)
            buscar_tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA")
            ' campo_clave_tablas is a string; VB converts it for this numeric comparison, so the
            ' "0" left by a cancelled search matches.
            If campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label4.Text = ""
            Else
                ' The box shows the product's barcode, not its internal key, because
                ' ArmarCondicion filters on P.CODIGOBARRA.
                TextBox3.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                Label4.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                ' A description of "0" from Descripcion_Tabla is shown as blank rather than as a
                ' literal zero.
                If Label4.Text = "0" Then
                    Label4.Text = ""
                End If
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper product bound; same lookup as TextBox3, with the description shown in Label12.
    ''' </summary>
    Private Sub TextBox12_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox4.Focus()
        End If
        If keyAscii = 42 Then
            keyAscii = CShort(0)
            buscar_tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA")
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
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower currency bound. "*" searches MONEDA and fills the currency number that ArmarCondicion
    ''' filters on M.NUMMONEDA.
    ''' </summary>
    Private Sub TextBox4_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox11.Focus()
        End If
        If keyAscii = 42 Then

            keyAscii = CShort(0)
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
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
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper currency bound. Enter wraps to the start date field.
    ''' </summary>
    Private Sub TextBox11_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox2.Focus()
        End If
        If keyAscii = 42 Then
            keyAscii = CShort(0)
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA")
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
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower client bound. The description column is an SQL expression, so the label shows the
    ''' trimmed surname, a comma, and the name.
    ''' </summary>
    Private Sub TextBox7_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox10.Focus()
        End If
        If keyAscii = 42 Then
            keyAscii = CShort(0)
            ' The expression is passed unchanged as the description column name, both to the
            ' search dialog and to Descripcion_Tabla below.
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            If campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label6.Text = ""
            Else
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                Label6.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                If Label6.Text = "0" Then
                    Label6.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Upper client bound; same lookup as TextBox7, with the description shown in Label14.
    ''' </summary>
    Private Sub TextBox10_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox3.Focus()
        End If
        If keyAscii = 42 Then
            keyAscii = CShort(0)
            buscar_tabla("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE")
            If campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label14.Text = ""
            Else
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMCLIENTE", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CLIENTES", "CODCLIENTE", campo_clave_tablas, EmpCodigo)
                If Label14.Text = "0" Then
                    Label14.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down mirror the Enter chain between the range boxes. From TextBox2, Up goes back to
    ''' the upper currency box.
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
    ''' Down does nothing here, so the arrow keys stop at the end date.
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

    ''' <summary>
    ''' Down wraps from the currency range to the start date, matching the Enter key.
    ''' </summary>
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox2.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up returns to the upper seller box, which comes before the client range in the chain.
    ''' </summary>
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
    ''' An empty start date is allowed and means no lower bound. A filled one is normalized through
    ''' CDate and checked against the end date.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        If TextBox2.Text.Length <> 0 Then
            Try
                ' Assigning the Date back to Text rewrites it in the current culture's short date
                ' format; for example, "5/3" is parsed with the current year filled in.
                TextBox2.Text = CDate(TextBox2.Text)
                If TextBox13.Text.Trim.Length <> 0 Then
                    ' Validated runs after focus has already left the box, so calling Focus brings
                    ' the user back to the faulty date.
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

    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length <> 0 Then
            Try
                ' Same normalization for the end date. The check is repeated from this side, so an
                ' order error is caught whichever date is edited last.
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
    ''' Fills Label4 with the product description and checks the range against TextBox12. Both
    ''' results go through Mensaje, so a "0" result stays silent.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox3, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else : Label4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Upper product bound; it runs the same range check as TextBox3, so editing either end
    ''' revalidates the pair.
    ''' </summary>
    Private Sub TextBox12_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox12, Label12, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox3, TextBox12))
        Else : Label12.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Currency range pair, resolved through NUMMONEDA and checked against TextBox11.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox4, Label5, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox4, TextBox11))
        Else : Label5.Text = ""
        End If
    End Sub
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox11, Label13, "NUMMONEDA", "MONEDA", "DESMONEDA", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox4, TextBox11))
        Else : Label13.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Client range pair; the description comes from the same surname and name expression as the
    ''' lookup.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else : Label6.Text = ""
        End If
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else : Label14.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Clears the report currency selection. The change handler then exits early because the text
    ''' is empty, so Tag and the rate keep their previous values.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.ComboBox2.SelectedIndex = -1
        Me.ComboBox2.Focus()
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Reads DECIMALES for the currency in Tag. A value of 0 means whole amounts and gives
    ''' canDecimales 0; any other value, such as 2, gives CANDECIMALESIMPORTE rather than that
    ''' value.
    ''' </summary>
    Sub DecimalMoneda()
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
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
        End If
    End Sub

    ''' <summary>
    ''' An empty text, as after selecting index -1, leaves Tag unchanged. Otherwise Tag is resolved
    ''' from the description first, because DecimalMoneda and MonedaCotizacion both read it.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If Me.ComboBox2.Text.Trim.Length() = 0 Then
            Exit Sub
        Else
            ' The code is looked up by description, so two currencies with the same description
            ' would resolve to whichever row Validar_Tabla returns.
            ComboBox2.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox2.Text, EmpCodigo)
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub Label31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label31.Click

    End Sub

    ''' <summary>
    ''' Lower seller bound and start of the Enter chain. Unlike the other lookups, a found seller's
    ''' key is also kept in Tag.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox5.Focus()
        End If
        If keyAscii = 42 Then
            keyAscii = CShort(0)
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            ' A cancelled search clears both the box and its label, and resets Tag to 0.
            If campo_clave_tablas = 0 Then
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label30.Text = ""
            Else
                TextBox6.Tag = (campo_clave_tablas)
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                Label30.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                If Label30.Text = "0" Then
                    Label30.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper seller bound; same lookup as TextBox6, with the description shown in Label31.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox7.Focus()
        End If
        If keyAscii = 42 Then
            keyAscii = CShort(0)
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR")
            If campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label31.Text = ""
            Else
                TextBox5.Tag = (campo_clave_tablas)
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", campo_clave_tablas, EmpCodigo)

                If Label31.Text = "0" Then
                    Label31.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the seller description into Label30 and checks the range against TextBox5.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox6, Label30, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label30.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Upper seller bound; it runs the same range check as TextBox6.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox5, Label31, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox6, TextBox5))
        Else
            Label31.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' TextBox6 is first in the chain, so Up keeps focus on it.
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
    ''' Arrow navigation between the seller boxes and the first client box.
    ''' </summary>
    Private Sub TextBox5_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.TextChanged

    End Sub

End Class
End Namespace

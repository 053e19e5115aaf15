' Drives a filter form for a sales report. The user fills from/to ranges for branch, family, line,
' rubro, product barcode and sale date, picks a currency, and Mostrar turns the ranges into an SQL
' condition string before calling Informe. On load the form styles its controls, clears and
' refills the inputs, restores window state and gradient colors from ElriVo.xml beside the
' executable, and fetches the exchange rate for the default currency and today's date; on closing
' it writes the window state and colors back to that file. Typing * in a range box opens a modal
' lookup whose chosen key comes back through campo_clave_tablas, and Enter or the arrow keys move
' focus along a fixed chain of boxes. ComboBox2's selection sets the currency code kept in its
' Tag, the decimal count and the rate shown in TxtMoneda1.
Namespace stock
Partial Public Class RangoEstadisticoVentaConsolidadoStock
    Private ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Reader used by cargarcombobox2, which opens it from lista_moneda and closes it after reading
    ''' every row.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Color names recorded by ColorChanged and written to ElriVo.xml by the Closing handler; they
    ''' stay Nothing until a picker raises ColorChanged.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Private mostrar As Boolean = True

#Region "Procedimientos"
    ''' <summary>
    ''' Both pickers share this handler. Refresh repaints the form so OnPaintBackground uses the new
    ''' gradient, and the colors are kept by name because Configuraciones rebuilds them with
    ''' Color.FromName from that text on the next load.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Método a llamar cada vez que cambia el color de las variables TopLeftColor y/o de BottomRigthColor

        Me.Refresh() ' refresca las variables

        ' Guarda los valores en variables
        Me.Color1 = TopLeftColor.Color.Name.ToString
        Me.Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient, TopLeftColor at the upper left and
    ''' BottomRightColor at the lower right, sized to the current client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Método a llamar para asignar el valor de los colores del ColorPicker al formulario
        Dim Brusha As Brush

        ' If the brush cannot be built, for example because the client rectangle has zero width or
        ' height, the empty Catch skips painting so no exception leaves the paint path.
        Try
            Brusha = _
             New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
             TopLeftColor.Color, BottomRightColor.Color, _
             System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brusha, Me.ClientRectangle)

        Catch
        Finally
            ' Brusha is Nothing when the constructor failed, so only a brush that was actually
            ' created gets disposed.
            If Brusha IsNot Nothing Then Brusha.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' The gradient is stretched over the whole ClientRectangle, so after a resize the entire form
    ''' must be repainted, not just the newly exposed strip.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml from the executable's folder and applies three settings stored as add
    ''' elements under configuration/Usuario: the maximized flag ("1" maximizes, any other value
    ''' gives Normal) and the two gradient color names. doc.Load throws if the file is missing, and
    ''' an add element lacking a key or value attribute makes GetNamedItem return Nothing; neither
    ''' case is caught here, so the error reaches the Load handler.
    ''' </summary>
    Public Sub Configuraciones()
        'path del ejecutable
        Dim laEnsambladoraActual As System.Reflection.Assembly
        Dim elNombreCompleto As String
        laEnsambladoraActual = System.Reflection.Assembly.GetExecutingAssembly()
        elNombreCompleto = laEnsambladoraActual.Location
        Dim aux As String = elNombreCompleto
        ' Only the folder is kept, because the settings file is looked for next to the assembly.
        aux = System.IO.Path.GetDirectoryName(elNombreCompleto)

        Dim fic As New System.IO.FileInfo(aux & "\ElriVo.xml")

        'path del xml    
        Dim doc As New System.Xml.XmlDocument
        doc.Load(fic.FullName)

        Dim child As System.Xml.XmlNode
        ' Keys that match none of the three names are passed over; if a key appears twice, the
        ' later element wins.
        For Each child In doc.Item("configuration").Item("Usuario")    'aplicacion
            If child.Name = "add" Then    'add, remove, clear
                If child.Attributes.GetNamedItem("key").Value = "InformeEstadisticoVentasConsolidadoStock" Then
                    If child.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If child.Attributes.GetNamedItem("key").Value = "InformeEstadisticoVentasConsolidadoStockColor1" Then
                    ' The new picker colors take effect the next time the form paints its
                    ' background.
                    TopLeftColor.Color = Color.FromName(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If child.Attributes.GetNamedItem("key").Value = "InformeEstadisticoVentasConsolidadoStockColor2" Then
                    BottomRightColor.Color = Color.FromName(child.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones. It walks the same three keys, writes the current maximized state
    ''' as "1" or "0" together with the color names last recorded by ColorChanged, then saves the
    ''' whole document over the file. A key that is absent from the file is not added, so only
    ''' settings already present there are persisted.
    ''' </summary>
    Private Sub InformeEstadisticoVentasConsolidadoStock_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'path del ejecutable
        Dim laEnsambladoraActual As System.Reflection.Assembly
        Dim elNombreCompleto As String
        laEnsambladoraActual = System.Reflection.Assembly.GetExecutingAssembly()
        elNombreCompleto = laEnsambladoraActual.Location
        Dim aux As String = elNombreCompleto
        aux = System.IO.Path.GetDirectoryName(elNombreCompleto)

        Dim fic As New System.IO.FileInfo(aux & "\ElriVo.xml")

        'path del xml    
        Dim doc As New System.Xml.XmlDocument
        doc.Load(fic.FullName)

        Dim child As System.Xml.XmlNode
        For Each child In doc.Item("configuration").Item("Usuario")    'aplicacion
            If child.Name = "add" Then    'add, remove, clear
                If child.Attributes.GetNamedItem("key").Value = "InformeEstadisticoVentasConsolidadoStock" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        child.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        child.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If child.Attributes.GetNamedItem("key").Value = "InformeEstadisticoVentasConsolidadoStockColor1" Then
                    ' Color1 and Color2 come from ColorChanged, not from the pickers directly, so
                    ' a color set only by Configuraciones is saved back only if setting it raised
                    ' ColorChanged.
                    child.Attributes.GetNamedItem("value").Value = Color1
                End If
                If child.Attributes.GetNamedItem("key").Value = "InformeEstadisticoVentasConsolidadoStockColor2" Then
                    child.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        'Grabar el archivo de configuración XML
        doc.Save(fic.FullName)

    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl by their runtime type name and hooks Salir to each
    ''' of them. It does not recurse, which is why Load calls it separately for the form and both
    ''' group boxes; a control inside any other container keeps its designer font and color and gets
    ''' no Escape handler. Matching on GetType.Name leaves a derived control with a different class
    ''' name untouched, hence TxtConta is listed by name.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim fun As New Funcion.Funcion
        ' Each size is the configured base size plus a quarter point; for example, a TAMANO1 of 8
        ' gives 8.25-point text.
        Dim Tam1 As Single = TAMANO1 + 0.25
        Dim Tam2 As Single = TAMANO2 + 0.25
        Dim Tam3 As Single = TAMANO3 + 0.25
        Dim Tam4 As Single = TAMANO4 + 0.25
        For Each menu As Control In elControl.Controls
            If menu.GetType.Name = "TextBox" Or menu.GetType.Name = "RadioButton" Or menu.GetType.Name = "TxtConta" Or menu.GetType.Name = "ComboBox" Then
                menu.Font = New Font("Microsoft Sans Serif", Tam1, System.Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                ' The configured color value goes through ColorRed, ColorGreen and ColorBlue, and
                ' the three results become the red, green and blue arguments of FromArgb.
                menu.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR1), fun.ColorGreen(CONCOLOR1), fun.ColorBlue(CONCOLOR1))
            End If
            If menu.GetType.Name = "Label" Or menu.GetType.Name = "GroupBox" Then
                menu.Font = New Font("Microsoft Sans Serif", Tam2, System.Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                menu.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR2), fun.ColorGreen(CONCOLOR2), fun.ColorBlue(CONCOLOR2))
            End If
            If menu.GetType.Name = "CheckBox" Then
                menu.Font = New Font("Microsoft Sans Serif", Tam1, System.Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                menu.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR4), fun.ColorGreen(CONCOLOR4), fun.ColorBlue(CONCOLOR4))
            End If
            If menu.GetType.Name = "Button" Then
                menu.Font = New Font("Microsoft Sans Serif", Tam3, System.Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                menu.ForeColor = Color.FromArgb(fun.ColorRed(CONCOLOR3), fun.ColorGreen(CONCOLOR3), fun.ColorBlue(CONCOLOR3))
            End If
            ' Every child gets the Escape handler whatever its type, on top of any KeyPress
            ' handler declared further down.
            AddHandler menu.KeyPress, AddressOf Salir
        Next
    End Sub
    ''' <summary>
    ''' Character 27 is Escape. Pressing it in any control hooked by AsignarEventos closes the form,
    ''' which runs the Closing handler and so saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The text "0" counts as no message, which lets the Validated handlers pass helper results
    ''' straight in. Any other text is put into WinPopup1 with its title, auto-hide and fade
    ''' settings.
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
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox6.Text = ""
        TextBox5.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox12.Text = ""
        TxtMoneda1.Text = ""
        TextBox13.Text = ""
        TextBox14.Text = ""
        Label2.Text = ""
        Label3.Text = ""
        Label4.Text = ""
        Label6.Text = ""
        Label8.Text = ""
        Label9.Text = ""
        Label30.Text = ""
        Label31.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label14.Text = ""
        Label15.Text = ""
        ' Clearing first keeps entries from piling up as duplicates on each Limpiar.
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        TextBox13.Text = funFecha()
        ' Each combo load selects an item. For ComboBox2 that raises SelectedIndexChanged, which
        ' reads the date TextBox13 has just been given.
        cargarcombobox1()
        cargarcombobox2()
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        ' campo_clave_tablas is a String, so this stores "0"; the KeyPress handlers then compare
        ' it with 0 as a number.
        campo_clave_tablas = 0
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips at run time; the &amp; in the button texts makes Alt+M and Alt+L
    ''' access keys. TxtMoneda1 receives the configured amount decimals here, after Limpiar has
    ''' already loaded a rate into it.
    ''' </summary>
    Public Sub texto()
        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label16.Text = "Tipo Venta"
        Label18.Text = "Desde Familia"
        Label28.Text = "Hasta Familia"
        Label19.Text = "Desde Sucursal"
        Label1.Text = "Hasta Sucursal"
        Label29.Text = "Desde Linea"
        Label24.Text = "Hasta Linea"
        Label20.Text = "Desde Producto"
        Label25.Text = "Hasta Producto"
        Label21.Text = "Desde Rubro"
        Label27.Text = "Hasta Rubro"
        Label22.Text = "Moneda"
        Label23.Text = "Cotización"
        CheckBox3.Text = "Listar Todos"
        CheckBox1.Text = "Recalcular Costo"
        GroupBox3.Text = "Moneda del informe"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Ver el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    Private Sub cargarcombobox1()
        'Tipo de Venta
        ComboBox1.Items.Add("Todos")
        ComboBox1.Items.Add("INCLUIDO")
        ComboBox1.Items.Add("DESGLOSADO")
        ComboBox1.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Builds today's date as day/month/year with a two-digit day and month and a four-digit year,
    ''' so the result is ten characters with slashes at positions 3 and 6. These are the same
    ''' positions where the date KeyPress handlers insert slashes.
    ''' </summary>
    Private Function funFecha() As String
        Dim vColedFecha As String
        vColedFecha = Format(Now(), "dd")
        vColedFecha = vColedFecha + "/" + Format(Now(), "MM")
        vColedFecha = vColedFecha + "/" + Format(Now(), "yyyy")
        funFecha = vColedFecha
    End Function
    Private Sub cargarcombobox2()
        'Moneda
        dr = sentFuncion.lista_moneda(EmpCodigo)
        Dim indicePrioridad As Integer = 0
        ' Tag carries the currency code that DecimalMoneda and MonedaCotizacion read. It starts as
        ' "0" and takes CODMONEDA from any priority row until the selection handler overwrites it.
        ComboBox2.Tag = "0"
        Do While dr.Read
            ' Only descriptions go into the list; the code is looked up again from the description
            ' when the selection changes.
            ComboBox2.Items.Add(dr.Item("DESMONEDA"))
            If dr.Item("PRIORIDAD") = 1 Then
                ComboBox2.Tag = dr.Item("CODMONEDA")
                indicePrioridad = ComboBox2.Items.Count - 1
            End If
        Loop
        dr.Close()
        ' With no currency rows this throws. Setting the index raises SelectedIndexChanged, which
        ' sets Tag from the selected description, so the last PRIORIDAD 1 row (or the first row
        ' when none has it) becomes the default.
        ComboBox2.SelectedIndex = indicePrioridad
    End Sub
    ''' <summary>
    ''' Fetches the rate for the currency in ComboBox2.Tag on the date in TextBox13 and shows it in
    ''' TxtMoneda1. Binding Text to Table.Cotizacion1Venta copies the value at the table's current
    ''' position into the control; removing the binding straight away keeps that value as plain
    ''' text, no longer tied to the DataSet.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim ds As New DataSet
            ' CLng turns the Tag, either the initial "0" or a code returned by the lookup, into
            ' the numeric currency code.
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, CLng(ComboBox2.Tag), TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            Dim dato1 As Decimal
            ' CDec throws when the text is empty or not a number; the Catch then shows the error
            ' text.
            dato1 = CDec(TxtMoneda1.Text)
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch Err As Exception
            MsgBox("Error" & vbCrLf & Err.Message)
        Finally
            ' Runs whether or not an exception occurred, so an empty rate always ends in the popup
            ' asking for one.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox13.Text + " , por favor ingrese una")
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The order matters here. Limpiar puts today's date in TextBox13 before filling ComboBox2,
    ''' whose SelectedIndexChanged then looks up the rate for that date.
    ''' DecimalMoneda and MonedaCotizacion run again below so the rate is fetched for that date.
    ''' </summary>
    Private Sub InformeEstadisticoVentasConsolidadoStock_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox2)
        Limpiar()
        texto()
        ' Runs after Limpiar and texto, so the saved window state and colors are applied once the
        ' inputs are already filled.
        Configuraciones()
        DecimalMoneda()
        MonedaCotizacion()
        TextBox1.Focus()

    End Sub
    ''' <summary>
    ''' Field initializers run when the form is constructed, so sentFuncion exists before Load
    ''' reaches the currency lookups inside Limpiar.
    ''' </summary>
    Private SentInformes As New SentInformes.Informes
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Opens the BuscarCodigo dialog modally for one table and leaves the chosen key in
    ''' campo_clave_tablas. The table and column names reach the dialog through CodigoBus,
    ''' NumCodigoBus, DescripcionBus and NombretablaBus, set before ShowDialog. The key is reset to
    ''' 0 first, so a cancelled search reads as nothing chosen. The dialog is disposed explicitly
    ''' because a form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim Busqueda As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        Busqueda.Text = nombre_tabla
        Busqueda.ShowDialog()
        If Busqueda.DialogResult = DialogResult.OK Then
            ' ResultadoBusqueda is read only after OK; its CodBuscar is the primary key that the
            ' callers pass to Descripcion_Tabla.
            Dim param As parametros = Busqueda.ResultadoBusqueda
            campo_clave_tablas = param.CodBuscar
        End If
        Busqueda.Dispose()
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' condiciones is rebuilt from the boxes as they are on every click, before Informe runs.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        Informe()
    End Sub
    ''' <summary>
    ''' Holds the SQL fragment built by ArmarCondicion; each build starts it over from empty.
    ''' </summary>
    Dim condiciones As String = ""
    Dim orden As String = ""
    ''' <summary>
    ''' decimales is the raw DECIMALES value of the selected currency; canDecimales is the count
    ''' DecimalMoneda derives from it.
    ''' </summary>
    Dim decimales As Integer
    Dim canDecimales As Integer
    ''' <summary>
    ''' Key chosen in the last BuscarCodigo search. All lookup handlers share it, and each search
    ''' overwrites it.
    ''' </summary>
    Dim campo_clave_tablas As String
    ''' <summary>
    ''' Trims the value and doubles every single quote so it stays inside one SQL string literal;
    ''' for example, a'b becomes a''b.
    ''' </summary>
    Private Function ValorSQL(ByVal valor As String) As String
        Return valor.Trim.Replace("'", "''")
    End Function
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then
            If TextBox1.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length <> 0 Then
                If Not IsNumeric(TextBox1.Text) And Not IsNumeric(TextBox14.Text) Then
                    ' For example, branch 3 to 7 yields AND S.NUMSUCURSAL >= '3' AND S.NUMSUCURSAL
                    ' <= '7' followed by a space.
                    condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & ValorSQL(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & ValorSQL(TextBox14.Text) & "' "
                Else
                    condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & ValorSQL(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & ValorSQL(TextBox14.Text) & "' "
                End If
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & ValorSQL(TextBox1.Text) & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox14.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & ValorSQL(TextBox14.Text) & "' "
            End If
            If TextBox8.Text.Trim.Length <> 0 And TextBox9.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND F.NUMFAMILIA >= '" & ValorSQL(TextBox8.Text) & "' AND F.NUMFAMILIA <= '" & ValorSQL(TextBox9.Text) & "' "
            End If
            If TextBox8.Text.Trim.Length <> 0 And TextBox9.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND  F.NUMFAMILIA >= '" & ValorSQL(TextBox8.Text) & "' "
            End If
            If TextBox8.Text.Trim.Length = 0 And TextBox9.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND  F.NUMFAMILIA <= '" & ValorSQL(TextBox9.Text) & "' "
            End If
            If TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & ValorSQL(TextBox6.Text) & "' AND L.NUMLINEA <= '" & ValorSQL(TextBox5.Text) & "' "
            End If
            If TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND L.NUMLINEA >= '" & ValorSQL(TextBox6.Text) & "' "
            End If
            If TextBox6.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND L.NUMLINEA <= '" & ValorSQL(TextBox5.Text) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & ValorSQL(TextBox7.Text) & "' AND R.NUMRUBRO <= '" & ValorSQL(TextBox10.Text) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO >= '" & ValorSQL(TextBox7.Text) & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND R.NUMRUBRO <= '" & ValorSQL(TextBox10.Text) & "' "
            End If
            ' Barcodes are compared as numbers, without quotes. Val reads only the leading numeric
            ' part, so 12AB becomes 12 and text with no leading digits becomes 0.
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= " & Val(TextBox3.Text.Trim) & " AND P.CODIGOBARRA <= " & Val(TextBox12.Text.Trim) & " "
            End If
            If TextBox3.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA >= " & Val(TextBox3.Text.Trim) & " "
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND P.CODIGOBARRA <= " & Val(TextBox12.Text.Trim) & " "
            End If
            ' Dates go in as the text of the boxes, in whatever form the Validated handlers left
            ' after CDate, and are compared inside quotes.
            If TextBox2.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA >= '" & ValorSQL(TextBox2.Text) & "' AND V.FECHAVENTA <= '" & ValorSQL(TextBox13.Text) & "' "
            End If
            If TextBox2.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA >= '" & ValorSQL(TextBox2.Text) & "' "
            End If
            If TextBox2.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND V.FECHAVENTA <= '" & ValorSQL(TextBox13.Text) & "' "
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the next range box and * opens the lookup. Setting tecla to 0 marks the key
    ''' as handled at the end, so the asterisk is not typed into the box. The Enter chain runs
    ''' TextBox1, TextBox14, TextBox8, TextBox9, TextBox6, TextBox5, TextBox7, TextBox10, TextBox3,
    ''' TextBox12, TextBox2, TextBox13 and finally cmdMostrar.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox14.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            ' A cancelled search clears the box and its label. Otherwise the box gets the number
            ' and the label gets the description, both looked up from the returned key.
            If campo_clave_tablas = 0 Then
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label2.Text = ""
            Else
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label2.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                ' A "0" result is shown as an empty label.
                If Label2.Text = "0" Then
                    Label2.Text = ""
                End If
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as TextBox1, for the upper branch bound, with Label9 as its description.
    ''' </summary>
    Private Sub TextBox14_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox8.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")
            If campo_clave_tablas = 0 Then
                TextBox14.Tag = 0
                TextBox14.Text = ""
                Label9.Text = ""
            Else
                TextBox14.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label9.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                If Label9.Text = "0" Then
                    Label9.Text = ""
                End If
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Accepts only the slash, digits, Backspace, Enter and *; any other key is swallowed. KeyPress
    ''' fires before the character is inserted, so a digit typed while the text is 2 or 5 characters
    ''' long first gets a slash appended: typing 0, 1, 0, 2 gives 01/02. The * key fills in today's
    ''' date from funFecha.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim permite As Object
        ' Chr(8), Chr(13) and Chr(42) are Backspace, Enter and *.
        permite = "/0123456789" & Chr(8) & Chr(13) & Chr(42)
        If InStr(permite, Chr(tecla)) = 0 Then
            'si es un elemento inválido, eliminamos la pulsación
            tecla = 0
        Else
            If tecla >= 48 And tecla <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
                TextBox2.AppendText("/")
            End If
            If tecla = 13 Then
                TextBox13.Focus()
            End If
            If tecla = 42 Then
                TextBox2.Text = funFecha()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same date mask as TextBox2 but without the * shortcut; Enter jumps to the Mostrar button.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim permite As Object
        permite = "/0123456789" & Chr(8) & Chr(13)
        If InStr(permite, Chr(tecla)) = 0 Then
            'si es un elemento inválido, eliminamos la pulsación
            tecla = 0
        Else
            If tecla >= 48 And tecla <= 57 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) Then
                TextBox13.AppendText("/")
            End If
            If tecla = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Product lookups put CODIGOBARRA in the box, and ArmarCondicion later compares it as a
    ''' number.
    ''' </summary>
    Private Sub TextBox3_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox12.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA")
            If campo_clave_tablas = 0 Then
                TextBox3.Tag = 0
                TextBox3.Text = ""
                Label4.Text = ""
            Else
                TextBox3.Text = sentFuncion.Descripcion_Tabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                Label4.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
                If Label4.Text = "0" Then
                    Label4.Text = ""
                End If
            End If
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox12_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox2.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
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
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Here e.Handled is also set inside the * branch; since tecla is already 0, the final check
    ''' sets it again, so the effect matches the other handlers.
    ''' </summary>
    Private Sub TextBox7_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox10.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            If campo_clave_tablas = 0 Then
                TextBox7.Tag = 0
                TextBox7.Text = ""
                Label6.Text = ""
            Else
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                Label6.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                If Label6.Text = "0" Then
                    Label6.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox3.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO")
            If campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label14.Text = ""
            Else
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
                If Label14.Text = "0" Then
                    Label14.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox9.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA")
            If campo_clave_tablas = 0 Then
                TextBox8.Tag = 0
                TextBox8.Text = ""
                Label8.Text = ""
            Else
                TextBox8.Text = sentFuncion.Descripcion_Tabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
                Label8.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
                If Label8.Text = "0" Then
                    Label8.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox6.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA")
            If campo_clave_tablas = 0 Then
                TextBox9.Tag = 0
                TextBox9.Text = ""
                Label15.Text = ""
            Else
                TextBox9.Text = sentFuncion.Descripcion_Tabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
                Label15.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
                If Label15.Text = "0" Then
                    Label15.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    'En el Group de los codigos
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Down follows the same order as Enter; TextBox1 is first in the chain, so it handles no
        ' Up.
        Select Case e.KeyCode
            Case Keys.Down
                TextBox14.Focus()
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TextBox13 is last in the chain, so Down does nothing here.
    ''' </summary>
    Private Sub TextBox13_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub
    Private Sub TextBox12_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Up from TextBox7 goes back to TextBox5, the previous box in the chain.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' On leaving a non-empty box, the box and Label2 go to descripcion_rango along with the
    ''' number, table and description column names, and the returned text goes to Mensaje. The pair
    ''' then goes to validacion_rango_informe. Either result is shown unless it is "0". Emptying the
    ''' box only clears the label.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim valida As String
        If TextBox1.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox1, Label2, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
            valida = sentFuncion.validacion_rango_informe(TextBox1, TextBox14)
            Mensaje(valida)
        Else
            Label2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Validates the same pair as TextBox1, so the range is checked from whichever end was edited
    ''' last.
    ''' </summary>
    Private Sub TextBox14_Validated1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox14.Validated
        Dim valida As String
        If TextBox14.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox14, Label9, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
            valida = sentFuncion.validacion_rango_informe(TextBox1, TextBox14)
            Mensaje(valida)
        Else
            Label9.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Rewrites the text as the Date CDate parsed, formatted as the current culture's short date,
    ''' so later checks and ArmarCondicion see one form. A from date later than the to date, or text
    ''' CDate cannot parse, shows a popup and puts focus back in the box.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length <> 0 Then
            Try
                Try
                    TextBox2.Text = CDate(TextBox2.Text)
                    If TextBox13.Text.Trim.Length <> 0 Then
                        ' The comparison uses parsed dates, not text, so day/month order follows
                        ' the culture CDate uses.
                        If CDate(TextBox13.Text) < CDate(TextBox2.Text) Then
                            Mensaje("La Fecha Desde debe ser Menor que la Fecha Hasta..")
                            TextBox2.Focus()
                        End If
                    End If
                Catch Err As Exception
                    Mensaje("Por favor ingrese una fecha válida")
                    TextBox2.Focus()
                End Try
            Finally
            End Try
        End If
    End Sub
    ''' <summary>
    ''' The same check seen from the to date. Changing this date does not fetch a new rate, since
    ''' MonedaCotizacion runs only from Load and from ComboBox2's selection change.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length <> 0 Then
            Try
                TextBox13.Text = CDate(TextBox13.Text)
                If TextBox2.Text.Trim.Length <> 0 Then
                    If CDate(TextBox2.Text) > CDate(TextBox13.Text) Then
                        Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        TextBox13.Focus()
                    End If
                End If
            Catch Err As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox13.Focus()
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Product range: CODIGOBARRA in PRODUCTOS, checked as a pair with TextBox12.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim valida As String
        If TextBox3.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox3, Label4, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            valida = sentFuncion.validacion_rango_informe(TextBox3, TextBox12)
            Mensaje(valida)
        Else
            Label4.Text = ""
        End If
    End Sub
    Private Sub TextBox12_Validated1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        Dim valida As String
        If TextBox12.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox12, Label12, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
            valida = sentFuncion.validacion_rango_informe(TextBox3, TextBox12)
            Mensaje(valida)
        Else
            Label12.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Rubro range: NUMRUBRO in RUBRO, checked as a pair with TextBox10.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim valida As String
        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            valida = sentFuncion.validacion_rango_informe(TextBox7, TextBox10)
            Mensaje(valida)
        Else
            Label6.Text = ""
        End If
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Dim valida As String
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo))
            valida = sentFuncion.validacion_rango_informe(TextBox7, TextBox10)
            Mensaje(valida)
        Else
            Label14.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Family range: NUMFAMILIA in FAMILIA, checked as a pair with TextBox9.
    ''' </summary>
    Private Sub TextBox8_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Dim valida As String
        If TextBox8.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox8, Label8, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
            valida = sentFuncion.validacion_rango_informe(TextBox8, TextBox9)
            Mensaje(valida)
        Else
            Label8.Text = ""
        End If
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Dim valida As String
        If TextBox9.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox9, Label15, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo))
            valida = sentFuncion.validacion_rango_informe(TextBox8, TextBox9)
            Mensaje(valida)
        Else
            Label15.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to -1 empties ComboBox2's text, so its SelectedIndexChanged handler
    ''' skips the lookup.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ComboBox2.SelectedIndex = -1
        ComboBox2.Focus()


    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Reads DECIMALES for the currency code in ComboBox2.Tag. A currency with 0 decimals gets
    ''' canDecimales 0, and any other value gets CANDECIMALESIMPORTE; for example, DECIMALES 2 and 4
    ''' both give CANDECIMALESIMPORTE. CInt throws if the lookup does not return a number.
    ''' </summary>
    Sub DecimalMoneda()
        decimales = CInt(sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", CStr(ComboBox2.Tag), EmpCodigo))
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
        End If
    End Sub

    ''' <summary>
    ''' Runs after every selection, including the one cargarcombobox2 makes. The code is looked up
    ''' again from the description through Validar_Tabla, replacing what cargarcombobox2 stored, and
    ''' then decimals and rate are refreshed in that order. The length check skips the cleared
    ''' state, for example after SelectedIndex is set to -1.
    ''' </summary>
    Private Sub ComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
        If ComboBox2.Text.Trim.Length <> 0 Then
            ComboBox2.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox2.Text, EmpCodigo)
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub Label31_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label31.Click

    End Sub

    ''' <summary>
    ''' Unlike the branch, product, rubro and family boxes, the line boxes also keep the chosen key
    ''' in Tag.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox5.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            If campo_clave_tablas = 0 Then
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label30.Text = ""
            Else
                TextBox6.Tag = campo_clave_tablas
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                Label30.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                If Label30.Text = "0" Then
                    Label30.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper line bound; Enter continues to TextBox7, the start of the rubro range.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox7.Focus()
        End If
        If tecla = 42 Then
            tecla = 0
            buscar_tabla("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA")
            If campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label31.Text = ""
            Else
                TextBox5.Tag = campo_clave_tablas
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                Label31.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
                If Label31.Text = "0" Then
                    Label31.Text = ""
                End If
            End If
            e.Handled = True
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Line range: NUMLINEA in LINEA, checked as a pair with TextBox5.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim valida As String
        If TextBox6.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox6, Label30, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            valida = sentFuncion.validacion_rango_informe(TextBox6, TextBox5)
            Mensaje(valida)
        Else
            Label30.Text = ""
        End If
    End Sub
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim valida As String
        If TextBox5.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox5, Label31, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo))
            valida = sentFuncion.validacion_rango_informe(TextBox6, TextBox5)
            Mensaje(valida)
        Else
            Label31.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Up returns to TextBox9, the upper family bound.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Down leads to the rubro range, matching where Enter goes from TextBox5.
    ''' </summary>
    Private Sub TextBox5_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub Label17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub
End Class
End Namespace

' Collects filter criteria for a report and passes them on as a SQL condition text, a detail mode,
' a date span and a currency before calling EstadisticoComprasCantidad. Paired Desde/Hasta boxes
' hold sucursal, barcode, familia, linea, rubro, color and talle bounds and the bounds on
' C.FECHACOMPRA. In each lookup box, '*' opens a BuscarCodigo dialog; the chosen key comes back
' through campo_clave_tablas and is turned into the number and description shown. Load runs
' AsignarEventos, Limpiar, texto and Configuraciones in that order, and Closing writes the window
' state and gradient colours back to ElriVo.xml. cmdMostrar runs Validaciones, ArmarCondicion and
' MesesAfectados before the report call, because the last two fill condiciones, detallado,
' fechadesde and fechahasta.
Imports System.Data.SqlClient
Imports Funcion.Consultas
Imports Funcion.Cadenas
Imports WinPopup
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.IO
Imports LaMarvin.Windows.Forms.ColorPicker
Imports SentInformes
Namespace stock
Partial Public Class RangoEstadisticoComprasCantidad
    Private SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' One helper instance serves every lookup on the form: DsRecorrerTabla, Descripcion_Tabla,
    ''' Validar_Tabla, descripcion_rango, validacion_rango_informe and the currency queries all go
    ''' through it.
    ''' </summary>
    Private sentFuncion As New Funcion.Funcion
    Private condiciones As String = "", orden As String = ""
    Private existencia As Long = 0, costo As Long = 0
    ''' <summary>
    ''' Carries the key from a lookup dialog to the key handler that opened it. buscar,
    ''' buscar_producto and buscar_tabla set it to 0 (stored as "0" in this String) before showing
    ''' the dialog. They overwrite it with CodBuscar only on OK, so a cancelled search leaves "0".
    ''' </summary>
    Private campo_clave_tablas As String
    Private moneda_informe As Long = 0
    ''' <summary>
    ''' The initial texts are only day-and-month prefixes; MesesAfectados overwrites both before
    ''' every report.
    ''' </summary>
    Private fechadesde As String = "01/01/", fechahasta As String = "31/12/"
    Private ann As Funcion.Sistema = New Funcion.Sistema()
    Private CargarDatos As Boolean = True
    Private ds As New System.Data.DataSet, DsMover As New System.Data.DataSet

    ''' <summary>
    ''' Color1 and Color2 hold the colour names that ColorChanged last read from the pickers.
    ''' canDecimales is set by DecimalMoneda to 0 or CANDECIMALESIMPORTE.
    ''' </summary>
    Private Color1 As String, Color2 As String, canDecimales As Integer, decimales As Integer
    ''' <summary>
    ''' ArmarCondicion sets this to 1 when RadioButton1 (Detallado) is checked and to 2 when
    ''' RadioButton2 (Resumen) is; if neither is checked it keeps its previous value.
    ''' </summary>
    Private detallado As Long

    ''' <summary>
    ''' Refresh repaints the gradient. The names saved here are what Closing writes back to
    ''' ElriVo.xml.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name gives a known colour name, or the hex ARGB text for a colour that has no
        ' name; Configuraciones reads both forms back.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor over the whole client area. The brush starts as Nothing, so the Finally
    ''' disposes it only when the constructor succeeded, whether or not the fill then failed.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim fill As Brush = Nothing
        Try
            ' LinearGradientBrush rejects a rectangle with zero width or height, which is why
            ' construction sits inside the Try.
            fill = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(fill, Me.ClientRectangle)
        Catch
            'It's possible that a weird exception will occur if you drag the BottomRightColor behind the ColorPicker1.  This is because the gradient is minimized to nothing.
        Finally
            If Not fill Is Nothing Then
                fill.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is stretched over the whole client rectangle, so a size change alters every
    ''' pixel. Refresh repaints the full form rather than only the newly exposed strip, which would
    ''' otherwise leave visible seams.
    ''' </summary>
    Private Sub RangoEstadisticoComprasCantidad_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly. A missing file, a missing
    ''' configuration/Usuario node, or an add node without key or value raises an exception. Only
    ''' keys present in the file are applied; others keep the designer defaults. Any value other
    ''' than "1" restores a normal window.
    ''' </summary>
    Public Sub Configuraciones()
        ' ElriVo.xml is looked up in the folder of this assembly, not the current directory, so
        ' the same file is found however the program was started. Closing builds the same path.
        Dim dllOrigen As Reflection.Assembly
        dllOrigen = Reflection.Assembly.GetExecutingAssembly()
        Dim dirDllOrigen As String
        dirDllOrigen = dllOrigen.Location
        Dim PathConfig As String = Path.GetDirectoryName(dirDllOrigen)
        Dim InfoXML As New FileInfo(PathConfig & "\ElriVo.xml")
        Dim docu As New XmlDocument
        docu.Load(InfoXML.FullName)
        Dim nodo As XmlNode

        ' Item returns the first child element with that name. The loop walks all of its children,
        ' and the Name test skips comments and any element that is not an add.
        For Each nodo In docu.Item("configuration").Item("Usuario")
            If nodo.Name = "add" Then
                ' The three key tests are independent, so each add node is compared against all
                ' three keys; if a key is repeated, the last one in the file wins.
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidad" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidadColor1" Then
                    ' The stored text is whatever ColorChanged saved from Color.Name, read back
                    ' through Color.FromName, or parsed as hex ARGB when it is not a known name.
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidadColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: it loads the same file, changes only the value attribute of add
    ''' nodes whose key is one of the three, and saves. Keys missing from the file are not created,
    ''' so a setting absent from the file is never stored.
    ''' </summary>
    Private Sub RangoEstadisticoComprasCantidad_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim dllOrigen As Reflection.Assembly
        dllOrigen = Reflection.Assembly.GetExecutingAssembly()
        Dim dirDllOrigen As String
        dirDllOrigen = dllOrigen.Location
        Dim PathConfig As String = Path.GetDirectoryName(dirDllOrigen)
        Dim InfoXML As New FileInfo(PathConfig & "\ElriVo.xml")
        Dim docu As New XmlDocument
        docu.Load(InfoXML.FullName)
        Dim nodo As XmlNode

        For Each nodo In docu.Item("configuration").Item("Usuario")

            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidad" Then
                    ' Only Maximized is stored as "1". Normal and Minimized both become "0", which
                    ' Configuraciones restores as a normal window.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidadColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoEstadisticoComprasCantidadColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Me.Color2
                End If
            End If
        Next
        ' Save rewrites the whole file from the loaded document, so every other node keeps what
        ' was read above.
        docu.Save(InfoXML.FullName)
    End Sub
    ''' <summary>
    ''' Sets the font and fore colour by control type and hooks Escape handling, but only on the
    ''' direct children of elControl. The loop does not recurse, so controls inside a GroupBox or
    ''' other container keep their designer settings and get no Salir handler. Types are matched by
    ''' exact runtime type name, so a derived control with a different name is skipped.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funcion As New Funcion.Funcion
        ' Each size is the configured value plus a quarter point: TAMANO1 = 8 gives 8.25.
        Dim TAMANO_CONTROLES_1 As Single = TAMANO1 + 0.25
        Dim TAMANO_CONTROLES_2 As Single = TAMANO2 + 0.25
        Dim TAMANO_CONTROLES_BOTONES As Single = TAMANO3 + 0.25
        Dim TAMANO_CONTROLES_CHECK As Single = TAMANO4 + 0.25
        For Each Ctrl As Control In elControl.Controls
            If Ctrl.GetType.Name = "TextBox" Or Ctrl.GetType.Name = "RadioButton" Or Ctrl.GetType.Name = "TxtConta" Or Ctrl.GetType.Name = "ComboBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", TAMANO_CONTROLES_1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR1), funcion.ColorGreen(CONCOLOR1), funcion.ColorBlue(CONCOLOR1))
            End If
            If Ctrl.GetType.Name = "Label" Or Ctrl.GetType.Name = "GroupBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", TAMANO_CONTROLES_2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR2), funcion.ColorGreen(CONCOLOR2), funcion.ColorBlue(CONCOLOR2))
            End If
            If Ctrl.GetType.Name = "CheckBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", TAMANO_CONTROLES_1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR4), funcion.ColorGreen(CONCOLOR4), funcion.ColorBlue(CONCOLOR4))
            End If
            If Ctrl.GetType.Name = "Button" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", TAMANO_CONTROLES_BOTONES, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR3), funcion.ColorGreen(CONCOLOR3), funcion.ColorBlue(CONCOLOR3))
            End If
            ' A ComboBox also matched the first block; this later block overwrites it, so a
            ' ComboBox ends with the button size and CONCOLOR3 instead of TAMANO_CONTROLES_1 and
            ' CONCOLOR1.
            If Ctrl.GetType.Name = "ComboBox" Then
                Ctrl.Font = New Font("Microsoft Sans Serif", TAMANO_CONTROLES_BOTONES, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Ctrl.ForeColor = System.Drawing.Color.FromArgb(funcion.ColorRed(CONCOLOR3), funcion.ColorGreen(CONCOLOR3), funcion.ColorBlue(CONCOLOR3))
            End If
            ' Every direct child gets Salir, so Escape pressed in any of them closes the form,
            ' which also runs Closing and saves the settings.
            AddHandler Ctrl.KeyPress, AddressOf Salir
        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim intKeyAscii As Short = Asc(e.KeyChar)
        ' 27 is the Escape character.
        If intKeyAscii = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' The text "0" means nothing to report, so callers can pass the results of descripcion_rango
    ''' and validacion_rango_informe straight in. Any other text is placed in WinPopup1 with its
    ''' AutoShow, AutoHide and Gosth options turned on and a Gosth speed of 25.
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

        TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = "" : TextBox4.Text = ""
        TextBox7.Text = "" : TextBox8.Text = "" : TextBox9.Text = "" : TextBox10.Text = ""
        TextBox11.Text = "" : TextBox12.Text = "" : TextBox15.Text = "" : TextBox16.Text = ""
        TextBox17.Text = "" : TextBox5.Text = "" : TextBox6.Text = ""
        TextBox13.Text = "" : TextBox14.Text = ""
        ' Tag holds the currency code that MonedaCotizacion reads; 0 stands until
        ' MonedaPredeterminada rebinds it.
        TextBox17.Tag = 0

        TxtMoneda1.Text = ""
        Label3.Text = "" : Label6.Text = ""
        Label7.Text = "" : Label10.Text = ""
        Label11.Text = "" : Label19.Text = ""
        Label20.Text = "" : Label21.Text = ""
        Label22.Text = "" : Label23.Text = ""
        Label24.Text = "" : Label25.Text = ""
        Label27.Text = "" : Label35.Text = ""
        Label34.Text = "" : Label17.Text = "" : Label18.Text = ""
        ' The Hasta date is also the date MonedaCotizacion uses for the cotización, so it must be
        ' set before the currency is loaded below.
        TextBox16.Text = Now.ToShortDateString()

        RadioButton1.Checked = True
        ComboBox3.Items.Clear()
        cargarcombobox3()
        ComboBox3.SelectedIndex = 0

        campo_clave_tablas = 0
        ' MonedaPredeterminada runs last because it refills TextBox17, Label3 and TxtMoneda1,
        ' which were just cleared, and it needs the Hasta date set above.
        TextBox1.Focus()
        'Moneda Preterminada
        MonedaPredeterminada()
    End Sub
    ''' <summary>
    ''' Sets captions only. The product-level labels take their wording from PRODUCTO1, PRODUCTO2
    ''' and PRODUCTO3. Each ampersand marks the next letter as an Alt access key (D, R, T, M and L).
    ''' </summary>
    Public Sub texto()
        '1.	Desde Sucursal
        Label1.Text = "Desde Sucursal"
        '2.	Hasta Sucursal
        Label12.Text = "Hasta Sucursal"
        '3.	Desde Codigo
        Label2.Text = "Desde Codigo"
        '4.	Hasta Codigo
        Label13.Text = "Hasta Codigo"
        '5.	Desde 1,2,3
        Label4.Text = "Desde " & PRODUCTO1
        Label28.Text = "Hasta " & PRODUCTO1
        Label5.Text = "Desde " & PRODUCTO2
        Label29.Text = "Hasta " & PRODUCTO2
        Label26.Text = "Desde " & PRODUCTO3
        Label30.Text = "Hasta " & PRODUCTO3

        Label31.Text = "Desde Color"
        Label16.Text = "Hasta Color"
        Label15.Text = "Desde Talle"
        Label14.Text = "Hasta Talle"
        Label8.Text = "Desde Fecha Mov."
        Label32.Text = "Hasta Fecha Mov."
        Label33.Text = "Moneda"
        Label9.Text = "Cotizacion"

        RadioButton1.Text = "&Detallado"
        RadioButton2.Text = "&Resumen"

        CheckBox3.Text = "&TODOS"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Fills TxtMoneda1 with Cotizacion1Venta for the currency code in TextBox17.Tag on the date in
    ''' TextBox16. The binding is added and then removed at once: adding it pushes the row's value
    ''' into Text, and clearing it keeps that text while detaching the box from the dataset, so
    ''' later typing is not written back. An empty result, from no row or from an error, shows the
    ''' missing-cotización message with the date; an error first shows a MsgBox as well.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsMoneda As New System.Data.DataSet
            ' The company, the Tag code and the Hasta date text select the row, so the Tag must
            ' already hold a currency code when this runs.
            dsMoneda = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox17.Tag, TextBox16.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsMoneda, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox16.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Loads the default currency into TextBox17 (number as Text, code as Tag) and Label3
    ''' (description). Unlike the bindings in MonedaCotizacion these are kept, and they must be in
    ''' place before DecimalMoneda and MonedaCotizacion run, because both read TextBox17. A failure
    ''' in DecimalMoneda is ignored so the cotización still loads. Any other failure is swallowed,
    ''' and an empty TextBox17 then asks for a currency.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMoneda As New System.Data.DataSet
            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            Me.TextBox17.DataBindings.Clear()
            Label3.DataBindings.Clear()
            Label3.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            Me.TextBox17.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            Me.TextBox17.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))
            Try
                DecimalMoneda()
            Catch
            End Try
            MonedaCotizacion()
        Catch

        Finally
            If Me.TextBox17.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' TxtMoneda1 shows no decimals when DecimalPrincipal is False for the company, and
    ''' CANDECIMALESIMPORTE decimals otherwise. canDecimales follows the DECIMALES column of the
    ''' currency whose number is in TextBox17: a result of "0" gives 0, and any other text gives
    ''' CANDECIMALESIMPORTE.
    ''' </summary>
    Public Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub


    Private Sub cargarcombobox3()
        Dim campos As String = "", lista_campos As Long = 0
        Dim bd As New BD.ABD
        Dim ObjCOnection As SqlClient.SqlConnection
        Dim comando As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        ComboBox3.Items.Add("TODOS")
        ' The connection is opened before the Try, so if opening fails the exception reaches the
        ' caller and there is nothing to close.
        ObjCOnection = bd.Abrir()
        campos = ""
        campos = "SELECT CODESTADOPRODUCTO AS CODIGO, DESESTADOPRODUCTO AS ESTADO FROM ESTADOPRODUCTO " & _
                 " WHERE CODEMPRESA = @CODEMPRESA "

        Try

            comando = New SqlClient.SqlCommand(campos, ObjCOnection)
            ' The company code is sent as a parameter, not joined into the SQL text.
            comando.Parameters.AddWithValue("@CODEMPRESA", EmpCodigo)
            dr = comando.ExecuteReader
            Try
                lista_campos = 0
                While dr.Read()
                    Me.ComboBox3.Items.Add(dr("ESTADO"))
                    lista_campos = lista_campos + 1
                End While

            Catch ex As Exception
                MsgBox("Error" & vbCrLf & ex.Message)
            Finally
                ' The inner Finally closes the reader even when adding an item fails; the outer
                ' Finally closes the connection even when ExecuteReader fails.
                dr.Close()
            End Try
        Finally
            ObjCOnection.Close()
            bd.Cerrar(ObjCOnection)
        End Try
    End Sub


    ''' <summary>
    ''' Configuraciones runs last, so the window state and gradient colours read from ElriVo.xml
    ''' override the designer values. Limpiar runs before it, so the database defaults are already
    ''' loaded when the window appears.
    ''' </summary>
    Private Sub RangoEstadisticoComprasCantidad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()

    End Sub

    ''' <summary>
    ''' Shows BuscarCodigo for one table. CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus
    ''' are shared values set just before ShowDialog from the column and table arguments; the dialog
    ''' itself only gets its caption here. On OK, campo_clave_tablas receives the chosen CodBuscar.
    ''' The dialog is disposed afterwards because a form shown with ShowDialog is not disposed when
    ''' it closes.
    ''' </summary>
    Public Sub buscar(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)

        Dim BuscarCodigo As New BuscarCodigo
        Dim funcion As New Funcion.Funcion
        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        BuscarCodigo.Text = nombre_tabla
        BuscarCodigo.ShowDialog()
        If BuscarCodigo.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim res As parametros = BuscarCodigo.ResultadoBusqueda()
            campo_clave_tablas = res.CodBuscar
        End If
        BuscarCodigo.Dispose()
    End Sub

    ''' <summary>
    ''' Works like buscar but is fixed to PRODUCTOS. The description joins the product, rubro, color
    ''' and talle texts. ISNULL turns a missing piece into an empty string, because concatenating
    ''' NULL would blank the whole description. RUBRO is an inner join, so products without a
    ''' matching rubro are not listed, while COLOR and TALLE are outer joins.
    ''' </summary>
    Public Sub buscar_producto()
        Dim BuscarCodigo As New BuscarCodigo
        Dim funcion As New Funcion.Funcion

        campo_clave_tablas = 0
        CodigoBus = "P.CODPRODUCTO"
        DescripcionBus = "RTRIM(P.DESPRODUCTO) + ' - ' + ISNULL(RTRIM(R.DESRUBRO),'') + ' - ' + ISNULL(RTRIM(C.DESCOLOR),'') + ' - ' + ISNULL(RTRIM(T.DESTALLE),'')"
        NumCodigoBus = "P.CODIGOBARRA"
        NombretablaBus = "PRODUCTOS P INNER JOIN RUBRO R ON P.CODRUBRO=R.CODRUBRO LEFT OUTER JOIN COLOR C ON P.NUMCOLOR=C.NUMCOLOR AND P.COL_CODEMPRESA=C.CODEMPRESA LEFT OUTER JOIN TALLE T ON P.TAL_CODEMPRESA=T.CODEMPRESA AND P.NUMTALLE=T.NUMTALLE"
        ' Only rows with PRODUCTOACTIVO = 1 are offered.
        BuscarCodigo.sentencia_where = "P.PRODUCTOACTIVO = 1 AND P.CODEMPRESA ="
        BuscarCodigo.Text = "PRODUCTOS"
        BuscarCodigo.ShowDialog()
        If BuscarCodigo.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim res As parametros = BuscarCodigo.ResultadoBusqueda()
            campo_clave_tablas = res.CodBuscar
        End If
        BuscarCodigo.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as buscar; the currency box uses it.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal where As String = "", Optional ByVal ordenbusqueda As Long = 0)

        Dim BuscarCodigo As New BuscarCodigo
        Dim funcion As New Funcion.Funcion

        campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        BuscarCodigo.Text = nombre_tabla
        BuscarCodigo.ShowDialog()
        If BuscarCodigo.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim res As parametros = BuscarCodigo.ResultadoBusqueda()
            campo_clave_tablas = res.CodBuscar
        End If
        BuscarCodigo.Dispose()
    End Sub

    ''' <summary>
    ''' Enter moves to TextBox2. '*' opens the SUCURSAL lookup; DsRecorrerTabla turns the chosen
    ''' CODSUCURSAL into a row whose NUMCODIGO column is bound into the box, and the description is
    ''' then read back by that number. A description of "0" is shown as blank. Setting Handled keeps
    ''' the '*' itself out of the text.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If Keyascii = 13 Then TextBox2.Focus()
        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 1)
            ' The earlier binding must be removed first, because adding a second binding on the
            ' same Text property throws.
            TextBox1.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox1.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If Label6.Text = "0" Then
                Label6.Text = ""
            End If
            e.Handled = True
        End If
        ' Asc gives 0 only for a NUL character, which is then swallowed.
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same flow as TextBox1 for the Hasta sucursal; Enter moves to TextBox3.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If Keyascii = 13 Then TextBox3.Focus()
        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 1)
            TextBox2.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label7.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            If Label7.Text = "0" Then
                Label7.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde product box: '*' opens buscar_producto, the chosen CODPRODUCTO is turned into its
    ''' CODIGOBARRA, and the description is looked up by that barcode. Enter moves to TextBox4.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then TextBox4.Focus()
        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar_producto()
            TextBox3.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox3.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label10.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox3.Text, EmpCodigo)
            If Label10.Text = "0" Then
                Label10.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta product box, same as TextBox3. Enter jumps to TextBox7, the familia range, because the
    ''' color and talle boxes come later in the order.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then TextBox7.Focus()
        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar_producto()
            TextBox4.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("CODIGOBARRA", "PRODUCTOS", "CODPRODUCTO", campo_clave_tablas, EmpCodigo)
            TextBox4.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label11.Text = sentFuncion.Descripcion_Tabla("DESPRODUCTO", "PRODUCTOS", "CODIGOBARRA", TextBox4.Text, EmpCodigo)
            If Label11.Text = "0" Then
                Label11.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde color box. For COLOR the key and the number are both NUMCOLOR, so campo_clave_tablas
    ''' is already the number, and the description is looked up with it directly rather than with
    ''' the box text. Enter moves to TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If Keyascii = 13 Then TextBox6.Focus()

        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", 2)
            TextBox5.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            TextBox5.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label35.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            If Label35.Text = "0" Then
                Label35.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta color box, same as TextBox5; Enter moves to TextBox13, the Desde talle box.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If Keyascii = 13 Then TextBox13.Focus()

        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("COLOR", "DESCOLOR", "NUMCOLOR", "NUMCOLOR", 2)
            TextBox6.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label34.Text = sentFuncion.Descripcion_Tabla("DESCOLOR", "COLOR", "NUMCOLOR", campo_clave_tablas, EmpCodigo)
            If Label34.Text = "0" Then
                Label34.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde familia box; the description is looked up by CODFAMILIA with the chosen key. Enter
    ''' moves to TextBox8.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then TextBox8.Focus()
        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 1)
            TextBox7.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            TextBox7.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label19.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            If Label19.Text = "0" Then
                Label19.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta familia box; unlike TextBox7, the description is looked up by NUMFAMILIA with the
    ''' bound text. Enter moves to TextBox9.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then TextBox9.Focus()
        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("FAMILIA", "DESFAMILIA", "CODFAMILIA", "NUMFAMILIA", 1)
            TextBox8.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMFAMILIA", "FAMILIA", "CODFAMILIA", campo_clave_tablas, EmpCodigo)
            TextBox8.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("DESFAMILIA", "FAMILIA", "NUMFAMILIA", TextBox8.Text, EmpCodigo)
            If Label20.Text = "0" Then
                Label20.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde linea box, looked up by the bound number; Enter moves to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then TextBox10.Focus()
        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 1)
            TextBox9.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            TextBox9.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label21.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "NUMLINEA", TextBox9.Text, EmpCodigo)
            If Label21.Text = "0" Then
                Label21.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta linea box, same as TextBox9; Enter moves to TextBox11.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then TextBox11.Focus()
        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("LINEA", "DESLINEA", "CODLINEA", "NUMLINEA", 1)
            TextBox10.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMLINEA", "LINEA", "CODLINEA", campo_clave_tablas, EmpCodigo)
            TextBox10.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label22.Text = sentFuncion.Descripcion_Tabla("DESLINEA", "LINEA", "NUMLINEA", TextBox10.Text, EmpCodigo)
            If Label22.Text = "0" Then
                Label22.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde rubro box; Enter moves to TextBox12.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If Keyascii = 13 Then TextBox12.Focus()

        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 1)
            TextBox11.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            TextBox11.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label25.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "NUMRUBRO", TextBox11.Text, EmpCodigo)
            If Label25.Text = "0" Then
                Label25.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta rubro box; Enter jumps back up to TextBox5, so the color range follows the rubro range
    ''' in the Enter order.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If Keyascii = 13 Then TextBox5.Focus()

        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("RUBRO", "DESRUBRO", "CODRUBRO", "NUMRUBRO", 1)
            TextBox12.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMRUBRO", "RUBRO", "CODRUBRO", campo_clave_tablas, EmpCodigo)
            TextBox12.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label27.Text = sentFuncion.Descripcion_Tabla("DESRUBRO", "RUBRO", "NUMRUBRO", TextBox12.Text, EmpCodigo)
            If Label27.Text = "0" Then
                Label27.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde talle box. As with COLOR, NUMTALLE is both the key and the number, so the description
    ''' uses campo_clave_tablas directly. Enter moves to TextBox14.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If Keyascii = 13 Then TextBox14.Focus()

        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", 2)
            TextBox13.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            TextBox13.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label17.Text = sentFuncion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            If Label17.Text = "0" Then
                Label17.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta talle box, same as TextBox13; Enter moves to TextBox15, the Desde date.
    ''' </summary>
    Private Sub TextBox14_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox14.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If Keyascii = 13 Then TextBox15.Focus()

        If Keyascii = 42 Then
            Dim DS As New System.Data.DataSet
            buscar("TALLE", "DESTALLE", "NUMTALLE", "NUMTALLE", 2)
            TextBox14.DataBindings.Clear()
            DS.Dispose()
            DS.Clear()

            DS = sentFuncion.DsRecorrerTabla("NUMTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            TextBox14.DataBindings.Add(New Binding("Text", DS, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESTALLE", "TALLE", "NUMTALLE", campo_clave_tablas, EmpCodigo)
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Desde date box. Only digits, '/', space, '*', Backspace (8) and Enter (13) get through. Any
    ''' other character is set to 0 and swallowed at the end. '*' replaces the text with today's
    ''' short date.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        Dim OK As Object

        OK = "/0123456789" & Chr(8) & Chr(13) & " *"
        ' InStr returns 0 when the character is absent from OK; Chr rebuilds the character from
        ' its code for the search.
        If InStr(OK, Chr(Keyascii)) = 0 Then Keyascii = 0
        ' A digit appends "/" once the text is 2 or 5 characters long.
        ' Typing 1,5,0,3 gives "15/03".
        If Keyascii >= 48 And Keyascii <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
            TextBox15.AppendText("/")
        End If
        If Keyascii = 13 Then TextBox16.Focus()

        If Keyascii = 42 Then
            TextBox15.Text = Now.ToShortDateString
            e.Handled = True
        End If

        If Keyascii = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Hasta date box, with the same filtering and '/' insertion as TextBox15; Enter moves to
    ''' TextBox17, the currency box.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        Dim OK As Object

        OK = "/0123456789" & Chr(8) & Chr(13) & " *"
        If InStr(OK, Chr(Keyascii)) = 0 Then Keyascii = 0
        ' The '/' is appended in KeyPress, before the typed digit is inserted, so it lands between
        ' the groups of digits.
        If Keyascii >= 48 And Keyascii <= 57 And (TextBox16.Text.Length = 2 Or TextBox16.Text.Length = 5) Then
            TextBox16.AppendText("/")
        End If
        If Keyascii = 42 Then
            TextBox16.Text = Now.ToShortDateString
            e.Handled = True
        End If
        If Keyascii = 13 Then TextBox17.Focus()

        If Keyascii = 0 Then e.Handled = True
    End Sub


    ''' <summary>
    ''' Down follows the Enter order (1, 2, 3, 4, 7 to 12, 5, 6, 13 to 17, TxtMoneda1) and Up walks
    ''' it backwards; Up from TextBox1 wraps round to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' TextBox5 comes after TextBox12 in the arrow order, matching the Enter jump from the rubro
    ''' range to the color range.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox8.Focus()
        End Select
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox9.Focus()
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub
    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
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
                TextBox11.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox14.Focus()
        End Select
    End Sub
    Private Sub TextBox14_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox14.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub
    Private Sub TextBox15_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox14.Focus()
            Case Keys.Down
                TextBox16.Focus()
        End Select
    End Sub
    Private Sub TextBox16_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox16.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox17.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Limpiar also reloads ComboBox3 and the default currency from the database, not only the text
    ''' boxes.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The order matters. Validaciones rewrites valid dates in normalized form and rejects reversed
    ''' ranges; ArmarCondicion then builds condiciones and detallado from the checked text;
    ''' MesesAfectados sets fechadesde and fechahasta. All of this happens before
    ''' EstadisticoComprasCantidad is called, and nothing runs if a check fails.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            MesesAfectados()
            EstadisticoComprasCantidad()
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value stays a single SQL string literal: 12'3 becomes
    ''' 12''3. Nothing is returned as it is.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds the WHERE fragments from the ranges. In each Desde/Hasta pair, two filled boxes give
    ''' an inclusive BETWEEN (or a &gt;= and &lt;= pair), only Desde gives &gt;=, only Hasta gives
    ''' &lt;=, and two empty boxes add nothing. Values are always quoted as text. The fragments use
    ''' the aliases S, P, F, L, R, CO, TA and C, so the query they are appended to has to define
    ''' them.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        If CheckBox3.Checked = False Then
            If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length > 0 Then
                ' Example: Desde 1 and Hasta 5 add " AND S.NUMSUCURSAL BETWEEN '1' AND '5'".
                condiciones = condiciones & " AND S.NUMSUCURSAL BETWEEN '" & SqlTexto(TextBox1.Text) & "' AND '" & SqlTexto(TextBox2.Text) & "'"
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND S.NUMSUCURSAL <='" & SqlTexto(TextBox2.Text) & "'"
            End If
            If TextBox1.Text.Trim.Length > 0 And TextBox2.Text.Trim.Length = 0 Then
                condiciones = condiciones & " AND S.NUMSUCURSAL >='" & SqlTexto(TextBox1.Text) & "'"
            End If
            If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND P.CODIGOBARRA BETWEEN '" & SqlTexto(TextBox3.Text) & "' AND '" & SqlTexto(TextBox4.Text) & "'"
            End If
            If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND P.CODIGOBARRA <='" & SqlTexto(TextBox4.Text) & "'"
            End If
            If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length = 0 Then
                condiciones = condiciones & " AND P.CODIGOBARRA >='" & SqlTexto(TextBox3.Text) & "'"
            End If
            If TextBox7.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND F.NUMFAMILIA BETWEEN '" & SqlTexto(TextBox7.Text) & "' AND '" & SqlTexto(TextBox8.Text) & "'"
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox8.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND F.NUMFAMILIA <='" & SqlTexto(TextBox8.Text) & "'"
            End If
            If TextBox7.Text.Trim.Length > 0 And TextBox8.Text.Trim.Length = 0 Then
                condiciones = condiciones & " AND F.NUMFAMILIA >='" & SqlTexto(TextBox7.Text) & "'"
            End If
            If TextBox9.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND L.NUMLINEA BETWEEN '" & SqlTexto(TextBox9.Text) & "' AND '" & SqlTexto(TextBox10.Text) & "'"
            End If
            If TextBox9.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND L.NUMLINEA <='" & SqlTexto(TextBox10.Text) & "'"
            End If
            If TextBox9.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length = 0 Then
                condiciones = condiciones & " AND L.NUMLINEA >='" & SqlTexto(TextBox9.Text) & "'"
            End If
            If TextBox11.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND R.NUMRUBRO BETWEEN '" & SqlTexto(TextBox11.Text) & "' AND '" & SqlTexto(TextBox12.Text) & "'"
            End If
            If TextBox11.Text.Trim.Length = 0 And TextBox12.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND R.NUMRUBRO <='" & SqlTexto(TextBox12.Text) & "'"
            End If
            If TextBox11.Text.Trim.Length > 0 And TextBox12.Text.Trim.Length = 0 Then
                condiciones = condiciones & " AND R.NUMRUBRO >='" & SqlTexto(TextBox11.Text) & "'"
            End If


            'TABLA COLOR
            If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND CO.NUMCOLOR >='" & SqlTexto(TextBox5.Text.Trim) & "' AND CO.NUMCOLOR <='" & SqlTexto(TextBox6.Text.Trim) & "' "
            End If
            If TextBox5.Text.Trim.Length > 0 And TextBox6.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND CO.NUMCOLOR >='" & SqlTexto(TextBox5.Text.Trim) & "' "
            End If
            If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Length > 0 Then
                condiciones = condiciones & "AND CO.NUMCOLOR <='" & SqlTexto(TextBox6.Text.Trim) & "' "
            End If

            'TABLA TALLE
            If TextBox13.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length <> 0 Then
                condiciones = condiciones & "AND TA.NUMTALLE  >='" & SqlTexto(TextBox13.Text.Trim) & "' AND TA.NUMTALLE <='" & SqlTexto(TextBox14.Text.Trim) & "' "
            End If


            If TextBox13.Text.Trim.Length > 0 And TextBox14.Text.Trim.Length = 0 Then
                condiciones = condiciones & "AND TA.NUMTALLE >='" & SqlTexto(TextBox13.Text.Trim) & "' "
            End If
            If TextBox13.Text.Trim.Length = 0 And TextBox14.Text.Length > 0 Then
                condiciones = condiciones & "AND TA.NUMTALLE <='" & SqlTexto(TextBox14.Text.Trim) & "' "
            End If
            ' The date bounds are the texts as Validaciones left them, and the server casts them
            ' to DATETIME.
            If TextBox15.Text.Trim.Length > 0 And TextBox16.Text.Trim.Length > 0 Then ' Fechas
                condiciones = condiciones & " AND C.FECHACOMPRA BETWEEN CAST('" & SqlTexto(TextBox15.Text) & "' AS DATETIME) AND CAST('" & SqlTexto(TextBox16.Text) & "' AS DATETIME)"
            End If
            If TextBox15.Text.Trim.Length = 0 And TextBox16.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND C.FECHACOMPRA <= CAST('" & SqlTexto(TextBox16.Text) & "' AS DATETIME)"
            End If
            If TextBox15.Text.Trim.Length > 0 And TextBox16.Text.Trim.Length = 0 Then
                condiciones = condiciones & " AND C.FECHACOMPRA >= CAST('" & SqlTexto(TextBox15.Text) & "' AS DATETIME)"
            End If
        End If

        If ComboBox3.Text <> "TODOS" Then
            Dim Pos3 As Long = sentFuncion.Validar_Tabla("CODESTADOPRODUCTO", "ESTADOPRODUCTO", "DESESTADOPRODUCTO", ComboBox3.Text, EmpCodigo)
            condiciones = condiciones & "AND P.CODESTADOPRODUCTO = " & Pos3 & " "
        End If

        If RadioButton1.Checked = True Then
            detallado = 1
        ElseIf RadioButton2.Checked = True Then
            detallado = 2
        End If
    End Sub

    ''' <summary>
    ''' Sets the report's date span. With no dates, it covers the current year from 01/01 to 31/12.
    ''' With only Desde, it runs from Desde to 31/12 of Desde's year. With only Hasta, it starts on
    ''' 01/01 of Hasta's year. With both, it uses the two texts as typed. The year is Derecha(text,
    ''' 4) placed after the fixed "01/01/" or "31/12/" prefix, which puts the day before the month.
    ''' </summary>
    Sub MesesAfectados()
        If TextBox15.Text.Trim = "" And TextBox16.Text.Trim = "" Then
            fechadesde = "01/01/" & Derecha(Date.Now.ToShortDateString, 4)
            fechahasta = "31/12/" & Derecha(Date.Now.ToShortDateString, 4)
        Else
            If TextBox16.Text.Trim = "" Then
                fechadesde = TextBox15.Text
                fechahasta = "31/12/" & Derecha(TextBox15.Text, 4)
            ElseIf TextBox15.Text.Trim = "" Then
                fechadesde = "01/01/" & Derecha(TextBox16.Text, 4)
                fechahasta = TextBox16.Text
            Else
                fechadesde = TextBox15.Text
                fechahasta = TextBox16.Text
            End If
        End If
    End Sub


    ''' <summary>
    ''' Range checks reject only when Desde is greater than Hasta. Every range compares with Val
    ''' when both sides are numeric and as strings otherwise, so Desde "10" against Hasta "9" is
    ''' rejected. The function stops at the first failure, shows the message and puts focus
    ''' on the box to correct.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If DesdeMayor(TextBox1.Text, TextBox2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If DesdeMayor(TextBox3.Text, TextBox4.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        If TextBox7.Text.Trim.Length <> 0 And TextBox8.Text.Trim.Length <> 0 Then
            If DesdeMayor(TextBox7.Text, TextBox8.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox8.Focus()
                Return False
            End If
        End If
        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If DesdeMayor(TextBox9.Text, TextBox10.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        If TextBox11.Text.Trim.Length <> 0 And TextBox12.Text.Trim.Length <> 0 Then
            If DesdeMayor(TextBox11.Text, TextBox12.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox12.Focus()
                Return False
            End If
        End If

        ' The color and talle pairs repeat the DesdeMayor rule inline.
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox5.Text) And IsNumeric(TextBox6.Text) Then
                If Val(TextBox5.Text) > Val(TextBox6.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox6.Focus()
                    Return False
                End If
            Else
                If TextBox5.Text > TextBox6.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox6.Focus()
                    Return False
                End If
            End If
        End If
        If TextBox13.Text.Trim.Length <> 0 And TextBox14.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox13.Text) And IsNumeric(TextBox14.Text) Then
                If Val(TextBox13.Text) > Val(TextBox14.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            Else
                If TextBox13.Text > TextBox14.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox14.Focus()
                    Return False
                End If
            End If
        End If

        ' Dates are checked only when at least one is filled. Each filled box is rewritten through
        ' CDate, and assigning the Date back to Text uses the current culture's short form, so
        ' ArmarCondicion and MesesAfectados see normalized text. An entry that does not parse
        ' stops validation with a message.
        If TextBox15.Text.Trim.Length <> 0 Or TextBox16.Text.Trim.Length <> 0 Then
            If TextBox15.Text.Trim <> "" Then
                Try
                    TextBox15.Text = CDate(TextBox15.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox15.Focus()
                    Return False
                Finally
                End Try

            End If

            If TextBox16.Text.Trim <> "" Then
                Try
                    TextBox16.Text = CDate(TextBox16.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox16.Focus()
                    Return False
                End Try
            End If

            ' Rejects a Hasta date earlier than Desde; equal dates pass. The same-year rule is
            ' checked only in TextBox16_Validated.
            If TextBox15.Text.Trim.Length <> 0 And TextBox16.Text.Trim.Length <> 0 Then
                If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                    Mensaje("La fecha desde debe ser Menor")
                    TextBox16.Focus()
                    Return False
                End If
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' A numeric pair compares by value; any other pair compares as strings. "10" against "9"
    ''' returns True because 10 &gt; 9, while "A10" against "A9" returns False because "1" sorts
    ''' before "9".
    ''' </summary>
    Private Function DesdeMayor(ByVal desde As String, ByVal hasta As String) As Boolean
        If IsNumeric(desde) And IsNumeric(hasta) Then Return Val(desde) > Val(hasta)
        Return desde > hasta
    End Function


    ''' <summary>
    ''' descripcion_rango receives the box and its label and returns a message; "0" keeps Mensaje
    ''' silent.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox1, Label6, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox2, Label7, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Me.Mensaje(Mensaje)

    End Sub
    ''' <summary>
    ''' The column argument puts an extra PRODUCTOACTIVO = 1 condition ahead of CODIGOBARRA,
    ''' matching the active-product filter in buscar_producto.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox3, Label10, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox4, Label11, "PRODUCTOACTIVO = 1 AND CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    ''' <summary>
    ''' The color boxes also check the TextBox5/TextBox6 pair through validacion_rango_informe when
    ''' either box is left.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox5, Label35, "NUMCOLOR", "COLOR", "DESCOLOR", EmpCodigo)
        Me.Mensaje(Mensaje)

        Dim Mensaje2 As String
        Mensaje2 = sentFuncion.validacion_rango_informe(TextBox5, TextBox6)
        Me.Mensaje(Mensaje2)

    End Sub
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox6, Label34, "NUMCOLOR", "COLOR", "DESCOLOR", EmpCodigo)
        Me.Mensaje(Mensaje)

        Dim Mensaje2 As String
        Mensaje2 = sentFuncion.validacion_rango_informe(TextBox5, TextBox6)
        Me.Mensaje(Mensaje2)
    End Sub
    Private Sub TextBoX7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox7, Label19, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox8, Label20, "NUMFAMILIA", "FAMILIA", "DESFAMILIA", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox9, Label21, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox10, Label22, "NUMLINEA", "LINEA", "DESLINEA", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox11, Label25, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    Private Sub TextBoX12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox12, Label27, "NUMRUBRO", "RUBRO", "DESRUBRO", EmpCodigo)
        Me.Mensaje(Mensaje)
    End Sub
    ''' <summary>
    ''' The talle boxes likewise check the TextBox13/TextBox14 pair when either box is left.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox13, Label17, "NUMTALLE", "TALLE", "DESTALLE", EmpCodigo)
        Me.Mensaje(Mensaje)

        Dim Mensaje2 As String
        Mensaje2 = sentFuncion.validacion_rango_informe(TextBox13, TextBox14)
        Me.Mensaje(Mensaje2)
    End Sub
    Private Sub TextBox14_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox14.Validated

        Dim Mensaje As String
        Mensaje = sentFuncion.descripcion_rango(TextBox14, Label18, "NUMTALLE", "TALLE", "DESTALLE", EmpCodigo)
        Me.Mensaje(Mensaje)

        Dim Mensaje2 As String
        Mensaje2 = sentFuncion.validacion_rango_informe(TextBox13, TextBox14)
        Me.Mensaje(Mensaje2)
    End Sub
    ''' <summary>
    ''' On leaving the Desde date, a parseable entry is rewritten in short form. If Hasta is filled
    ''' and earlier, or the entry does not parse, the box is emptied and focus returns to it.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox15.Validated

        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)
                If TextBox16.Text.Trim.Length <> 0 Then
                    If CDate(TextBox16.Text) < CDate(TextBox15.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox15.Text = ""
                        TextBox15.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Text = ""
                TextBox15.Focus()
            Finally

            End Try

        End If
    End Sub
    ''' <summary>
    ''' On leaving the Hasta date, an entry earlier than Desde, or whose Derecha(text, 4) differs
    ''' from Desde's, is emptied and focus returns to it. An empty box is refilled with today, so
    ''' leaving it never leaves Hasta blank.
    ''' </summary>
    Private Sub TextBox16_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox16.Validated
        If TextBox16.Text.Trim.Length <> 0 Then
            Try
                TextBox16.Text = CDate(TextBox16.Text)
                If TextBox15.Text.Trim.Length <> 0 Then
                    If CDate(TextBox15.Text) > CDate(TextBox16.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                    ElseIf Derecha(TextBox15.Text, 4) <> Derecha(TextBox16.Text, 4) Then
                        Mensaje("La Fecha Hasta debe estar dentro del mismo año")
                        TextBox16.Text = ""
                        TextBox16.Focus()
                    End If

                End If


            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox16.Text = ""
                TextBox16.Focus()
            Finally

            End Try

        Else
            TextBox16.Text = Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Leaving the currency box resolves the typed number to its code in Tag. A number with no code
    ''' (0) shows a message and restores the default currency. A valid number loads its description
    ''' and then the cotización for the Hasta date. An empty box also restores the default.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated
        If TextBox17.Text.Trim.Length > 0 Then
            TextBox17.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", CStr(TextBox17.Text), EmpCodigo)
            If TextBox17.Tag = 0 Then
                Mensaje("Moneda no esta definida")
                ' MonedaPredeterminada rebinds TextBox17, so the rejected number is replaced by
                ' the default one.
                MonedaPredeterminada()
            Else
                Label3.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", CStr(TextBox17.Text), EmpCodigo)
                MonedaCotizacion()
                If Label3.Text = "0" Then
                    Label3.Text = ""
                End If
            End If
        Else
            MonedaPredeterminada()
        End If

    End Sub
    ''' <summary>
    ''' '*' opens the MONEDA lookup and binds the chosen currency's number and description. Tag is
    ''' not changed here; TextBox17_Validated sets it, and reloads the cotización, when focus
    ''' leaves. Enter moves to TxtMoneda1.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress

        Dim Keyascii As Short = Asc(e.KeyChar)

        If Keyascii = 13 Then TxtMoneda1.Focus()

        If Keyascii = 42 Then
            buscar_tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", 1)
            Dim DSMoneda As New System.Data.DataSet
            DSMoneda.Clear()
            DSMoneda.Dispose()
            'se limpian los Bindings.
            TextBox17.DataBindings.Clear()
            ' This removes the Label3 binding; together with the TextBox17 clear above, it drops
            ' the bindings MonedaPredeterminada made, including the Tag binding, so adding the new
            ' Text binding does not throw.
            Label3.DataBindings.Clear()
            ' Val turns the String hand-off into a number; a cancelled search gives 0.
            DSMoneda = sentFuncion.DsRecorrerTabla("NUMMONEDA", "MONEDA", "CODMONEDA", Val(campo_clave_tablas), EmpCodigo)
            TextBox17.DataBindings.Add(New Binding("Text", DSMoneda, "Table.NUMCODIGO"))
            Label3.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox17.Text, EmpCodigo)
            If Label3.Text = "0" Then
                Label3.Text = ""
            End If
            e.Handled = True
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox16.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves focus to cmdMostrar, so a further Enter on the focused button runs the report.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Keyascii As Short = Asc(e.KeyChar)
        If Keyascii = 13 Then
            cmdMostrar.Focus()
        End If
        If Keyascii = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Down wraps round to TextBox1, closing the arrow-key cycle.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
End Class
End Namespace

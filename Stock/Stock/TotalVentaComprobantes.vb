' Builds a sales-by-voucher totals report from a branch range, a date range, a currency with its
' exchange rate and a choice between selling price and cost. On load, AsignarEventos, Limpiar,
' Texto and Configuraciones run in that order, so defaults and captions are set before saved
' window settings are applied. Pressing Mostrar runs Validaciones, then ArmarCondicion fills the
' shared condiciones string, and MovimientoVenta passes it with the on-screen values to the report
' data source and opens a viewer. The window state and two gradient colours are read from
' ElriVo.xml beside the assembly on load and written back on closing.
Namespace Stock
Partial Public Class TotalVentaComprobantes
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' SQL filter fragment rebuilt by ArmarCondicion on every Mostrar click and read only by
    ''' MovimientoVenta; empty means no branch or date filter.
    ''' </summary>
    Dim condiciones As String = ""
    Dim canDecimales As Integer '-- Para saber si la cantidad de decimales en llamado desde moneda (0 o MAX)
    ''' <summary>
    ''' Colour names captured by ColorChanged and written to the XML settings file when the form
    ''' closes.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#Region " Codigo generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Repaints first so the new gradient shows at once, then records both colour names so _Closing
    ''' can persist them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        'Cambiar el color de FillRectangle
        Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the default background with a diagonal gradient from TopLeftColor to
    ''' BottomRightColor across the whole client area; the base method is not called, so this is the
    ''' only background drawn.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim br As Brush
        ' Any drawing error is swallowed and the background is left as is; the Finally block still
        ' disposes the brush whichever path returns.
        Try
            br = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(br, ClientRectangle)
            Return
        Catch
            Return
        Finally
            If Not (br Is Nothing) Then
                br.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so a full repaint is needed after each resize or
    ''' the old gradient would be stretched or partly left.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize

        Refresh()

    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml beside the running assembly. Only "add" entries under
    ''' configuration/Usuario are looked at. The key equal to the form name holds the window state,
    ''' "1" for maximised and anything else for normal. Name plus "Color1" or "Color2" holds a
    ''' colour name. Entries are only read, never created.
    ''' </summary>
    Private Sub Configuraciones()

        ' xmlNodoC is declared but not read in this method.
        Dim Ruta As Reflection.Assembly
        Dim Archivo As IO.FileInfo

        Dim xmlNodoC As Xml.XmlNode
        Dim xmlNodoW As Xml.XmlNode


        Ruta = System.Reflection.Assembly.GetExecutingAssembly()
        Archivo = New System.IO.FileInfo(IO.Path.GetDirectoryName(Ruta.Location) & "\ElriVo.xml")

        Dim xml As New Xml.XmlDocument
        xml.Load(Archivo.FullName)

        ' Walks the children of configuration/Usuario; a missing element there makes the indexer
        ' return Nothing and the loop fails, so the file must already have that shape.
        For Each xmlNodoW In xml("configuration")("Usuario")
            If xmlNodoW.Name = "add" Then
                'Estado de la ventana
                If xmlNodoW.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    If xmlNodoW.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = Windows.Forms.FormWindowState.Maximized
                    Else
                        WindowState = Windows.Forms.FormWindowState.Normal
                    End If
                End If
                ' Cargo el color del panel superior
                If xmlNodoW.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    ' Color.FromName gives a colour for any string; an unknown name yields a
                    ' colour whose components are all zero rather than an error.
                    TopLeftColor.Color = Color.FromName(xmlNodoW.Attributes.GetNamedItem("value").Value.ToString)
                End If
                ' Cargo el color del panel inferior
                If xmlNodoW.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    BottomRightColor.Color = Color.FromName(xmlNodoW.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Reloads the settings file from disk and changes only the matching existing entries, so every
    ''' other entry in the file is saved back unchanged.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim Ruta As Reflection.Assembly
        Dim Archivo As IO.FileInfo

        Dim xmlNodoC As Xml.XmlNode
        Dim xmlNodoW As Xml.XmlNode


        Ruta = System.Reflection.Assembly.GetExecutingAssembly()
        Archivo = New System.IO.FileInfo(IO.Path.GetDirectoryName(Ruta.Location) & "\ElriVo.xml")

        Dim xml As New Xml.XmlDocument
        xml.Load(Archivo.FullName)

        For Each xmlNodoW In xml("configuration")("Usuario")
            If xmlNodoW.Name = "add" Then
                'Cambiamos el estado de la ventana
                If xmlNodoW.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' Mirrors Configuraciones: "1" for maximised and "0" for every other state,
                    ' including minimised.
                    If WindowState = Windows.Forms.FormWindowState.Maximized Then
                        xmlNodoW.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xmlNodoW.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                ' Guardo el color del panel superior
                If xmlNodoW.Attributes.GetNamedItem("key").Value = Name.ToString & "Color1" Then
                    xmlNodoW.Attributes.GetNamedItem("value").Value = Color1
                End If
                ' Guardo el color del panel inferior
                If xmlNodoW.Attributes.GetNamedItem("key").Value = Name.ToString & "Color2" Then
                    xmlNodoW.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Guardamos los cambios en el XML
        xml.Save(Archivo.FullName)

    End Sub
    '************************************************************************************************
    '*    Procedimiento     : Configuracion de la tecla Escape                                       *
    '************************************************************************************************
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then Me.Close()

    End Sub
    '************************************************************************************************
    '*   Funcion   : Limpiar                                                                        *
    '************************************************************************************************

    Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        Fecha1.Text = ""
        Fecha2.Text = ""
        Label18.Text = ""
        Label30.Text = ""
        ' ResetText clears the date controls before today's short date is written in, so no
        ' earlier value lingers.
        Fecha1.ResetText()
        Fecha2.ResetText()

        RadioButton1.Checked = True

        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString

        ' Clearing the shared search key means a stale result from an earlier lookup cannot be
        ' copied into a branch or currency box.
        Campo_clave_tablas = 0

        ' Refills the currency box, its decimals and its rate, so after clearing the form is ready
        ' to run without further input.
        MonedaPredeterminada()

        TextBox1.Focus()
        Exit Sub

    End Sub

    '************************************************************************************************
    '*   Funcion   : Texto                                                                           *
    '************************************************************************************************
    Sub Texto()
        '
        ' **************************************************************************
        ' inserta el texto previsto en los controles del usuario para su visualizacion
        '
        '

        Label1.Text = "Desde Sucursal"
        Label6.Text = "Hasta Sucursal"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label38.Text = "Moneda"
        Label39.Text = "Cotización"
        GroupBox1.Text = "Tipo de Precio"
        RadioButton1.Text = "Precio Venta"
        RadioButton2.Text = "Costo"


        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        ' Texto runs on every load, so this is the single place the Escape handler is attached.
        AddHandler Me.KeyPress, AddressOf Salir
        Exit Sub

    End Sub

    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Filters keys for the start branch box: a character not found in StringCadena is zeroed and
    ''' suppressed, Enter moves on to the end branch, and asterisk (42) opens the branch search.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        'SUCURSAL
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
        End If
        'busqueda
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Buscar_Tabla reports its result through shared fields; a zero key means nothing was
            ' picked, and the box keeps its value.
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' Zeroing here stops the asterisk from being typed into the box once the search has
            ' run.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Same filtering and search as TextBox1_KeyPress, but for the end branch, with Enter moving to
    ''' the start date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        'SUCURSAL
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
        End If
        'busqueda
        If KeyAscii = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        Exit Sub

    End Sub

    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then Fecha2.Focus()
        ' The asterisk shows the date control's own message and is not marked handled, so the key
        ' still reaches the control.
        If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje)
        Exit Sub

    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje)
        Exit Sub

    End Sub 'Fecha2_KeyPress

    ''' <summary>
    ''' Currency box: filtered like the branch boxes, Enter moves to the rate, and asterisk searches
    ''' MONEDA and fills the code tag, number and description.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TxtMoneda1.Focus()
            End If
        End If
        'busqueda
        If KeyAscii = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' The rate box allows only characters in StringCadena and offers no search; Enter jumps to the
    ''' Mostrar button.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress

        Dim KeyAscii As Short

        KeyAscii = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Up and Down arrows move focus around a loop of TextBox1, TextBox2, Fecha1, Fecha2 and back
    ''' to TextBox1; TextBox19 and TxtMoneda1 form their own branch of it, Up from TextBox1 reaching
    ''' TxtMoneda1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TxtMoneda1.Focus()
                ' Marking the key handled keeps the arrow from also moving the caret inside the
                ' box.
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Windows.Forms.Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Validation must pass before the condition is built, so a reversed range never reaches
        ' the report.
        If Validaciones() Then
            ArmarCondicion()
            MovimientoVenta()
        End If
    End Sub

    ''' <summary>
    ''' Picks the report by the price option, selling price or cost, and feeds it from the matching
    ''' Informe method using the same arguments: currency code from TextBox19.Tag, its description,
    ''' rate, decimals, branch range with labels, both dates and the filter.
    ''' </summary>
    Private Sub MovimientoVenta()

        Dim SinRegistros As Byte = 0

        Ver = New VerInformes

        If RadioButton1.Checked = True Then
            Reporte = New Reportes.infTotalVentasComprobantes
            ' CLng on TextBox19.Tag needs a currency to be loaded; Validaciones ensures the box is
            ' not blank before this runs.
            Reporte.SetDataSource(Informe.InfTotalVentasComprobante(CLng(TextBox19.Tag), Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, SinRegistros))
        Else
            Reporte = New Reportes.infTotalVentasComprobantesCosto
            Reporte.SetDataSource(Informe.InfTotalVentasComprobante_Costo(CLng(TextBox19.Tag), Label12.Text, TxtMoneda1.Text, canDecimales, TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condiciones, SinRegistros))
        End If

        ' Hides the viewer's group tree so the report uses the full width.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False

        Ver.MyCrystalReportViewer1.ReportSource = Reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Show opens the viewer without blocking, so several reports can be open while this form
        ' stays usable.
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Each clause starts with AND, so the fragment must be appended after an existing condition in
    ''' the query.
    ''' </summary>
    Private Sub ArmarCondicion()

        condiciones = ""
        ' Exactly one of the three branch cases can match. For example, start "001" and empty end
        ' give "AND S.NUMSUCURSAL >= '001' ", and two empty boxes add nothing.
        If TextBox1.Text.Trim().Length() <> 0 And TextBox2.Text.Trim().Length() <> 0 Then
            ' Single quotes are doubled so typed text stays inside the SQL string literal; "O'K"
            ' becomes 'O''K'.
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Replace(TextBox1.Text.Trim(), "'", "''") & "' AND S.NUMSUCURSAL <= '" & Replace(TextBox2.Text.Trim(), "'", "''") & "' "
        End If

        If TextBox1.Text.Trim().Length() <> 0 And TextBox2.Text.Trim().Length() = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Replace(TextBox1.Text.Trim(), "'", "''") & "' "
        End If

        If TextBox1.Text.Trim().Length() = 0 And TextBox2.Text.Trim().Length() <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Replace(TextBox2.Text.Trim(), "'", "''") & "' "
        End If

        ' The date bounds follow the same three cases, but the values come from FechaCadena, not
        ' from the displayed text, and each is converted with CAST AS DATETIME.
        If Fecha1.Text.Trim().Length() <> 0 And Fecha2.Text.Trim().Length() <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.Text.Trim().Length() <> 0 And Fecha2.Text.Trim().Length() = 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.Text.Trim().Length() = 0 And Fecha2.Text.Trim().Length() <> 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If


    End Sub

    ''' <summary>
    ''' Returns False at the first failing check, after showing a message and moving focus to the
    ''' box to fix, so only one problem is reported per click.
    ''' </summary>
    Function Validaciones() As Boolean

        If TextBox1.Text.Trim().Length() <> 0 And TextBox2.Text.Trim().Length() <> 0 Then
            ' The branch numbers are compared as text, so "9" as start and "10" as end is
            ' rejected, because "9" sorts after "10".
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Return False
        End If

        If TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            TxtMoneda1.Focus()
            Return False
        End If

        ' Date order is checked only when both dates are given; a single open-ended date always
        ' passes.
        If (Fecha1.FechaCadena <> "") And (Fecha2.FechaCadena <> "") Then

            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        ' Passes the box, its label and the SUCURSAL table details to descripcion_rango and shows
        ' whatever message it returns.
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Not bound with Handles and not attached anywhere in this code, so it runs only if wired
    ''' elsewhere.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated

        ' After the code is checked, a blank box falls back to the default currency; otherwise the
        ' decimals and rate are reloaded for the new currency.
        Mensaje(funcion.validacion_codigo_tabla_dependiente(Me.cmdMostrar, Me.TextBox19, Me.Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Loads the first row of the default currency by PRIORIDAD. Any error, such as no rows, is
    ''' ignored here, and the Finally block warns only when the box is still blank.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dt As New Data.DataTable
            dt = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = dt.Rows(0).Item("CODMONEDA")
            TextBox19.Text = dt.Rows(0).Item("NUMMONEDA")
            Label12.Text = dt.Rows(0).Item("DESMONEDA")
            DecimalMoneda()
            MonedaCotizacion()
        Catch ex As Exception
        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the selling rate for the chosen currency on the end date, so changing Fecha2 alone
    ''' does not refresh it until this runs again.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dt As New Data.DataTable
            dt = funcion.Moneda_Cotizacion(EmpCodigo, CLng(TextBox19.Tag), Me.Fecha2.FechaCadena).Tables("Table")
            TxtMoneda1.TextoSQL(dt.Rows(0).Item("COTIZACION1VENTA"))
        Catch ex As Exception
            ' On any lookup failure the rate is cleared, which makes the Finally check show the
            ' warning.
            TxtMoneda1.Text = ""
        Finally
            ' OrElse skips CDbl on an empty box; a rate of zero gets the same warning as a missing
            ' one.
            If TxtMoneda1.Text = "" OrElse CDbl(TxtMoneda1.Text) = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Me.Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets two separate precisions: the rate box's decimals follow the company-wide
    ''' DecimalPrincipal flag, while canDecimales follows the currency's own DECIMALES column.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' Only the exact text "0" gives zero decimals; any other value, including empty, gives
        ' CANDECIMALESIMPORTE.
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

End Class
End Namespace

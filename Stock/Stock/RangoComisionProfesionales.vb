' Collects the filters for a professionals' commission report and turns them into a SQL condition
' string and an ORDER BY tail. The filters are a client number range, a sale date range, a sort
' choice and a report currency. On load it styles the controls, resets the criteria, which also
' loads currencies and fetches an exchange rate, sets captions, and then applies the window state
' and gradient colors saved in an XML settings file beside the assembly. Closing writes those
' settings back. The Mostrar button fills the condiciones and orden fields before calling
' InformeComisionProfesionales, which reads them. Option Compare Text makes every string
' comparison in this file case-insensitive, including XML keys and key checks.
Option Compare Text

Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace stock
Partial Public Class RangoComisionProfesionales
    Private SentInformes As New SentInformes.Informes
    Private ReadOnly sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL filter fragment, rebuilt from empty on every Mostrar click by ArmarCondicion; the date
    ''' pieces it appends each start with " AND ".
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' Sort tail rebuilt by ArmarCondicion. It starts with a comma, so it extends an existing
    ''' column list rather than opening an ORDER BY, and may end in DESC.
    ''' </summary>
    Private orden As String = ""
    ''' <summary>
    ''' Set by DecimalMoneda to either 0 or CANDECIMALESIMPORTE from the selected currency's
    ''' DECIMALES column.
    ''' </summary>
    Private canDecimales As Integer
    Dim ann As New Funcion.Sistema
    ''' <summary>
    ''' Reader shared with cargarcombobox5, which closes it once its loop has read every currency
    ''' row.
    ''' </summary>
    Private dr As SqlDataReader
    ''' <summary>
    ''' Color names that _Closing saves; they are assigned only in ColorChanged.
    ''' </summary>
    Private Color1, Color2 As String

    ''' <summary>
    ''' Repaints the gradient with the new colors and records their names for saving. Color.Name
    ''' gives a known color name, or a hex ARGB string for a custom color.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Replaces the default background with a diagonal gradient over the client area. If the brush
    ''' cannot be built, for example when the client rectangle is empty while minimized, the
    ''' exception is swallowed and painting is skipped. Finally disposes the brush only if it was
    ''' created.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush _
            (Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient is stretched to the client size, so the whole form is repainted on resize;
    ''' otherwise only newly exposed strips would redraw, leaving mismatched bands.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the XML file in the executing assembly's folder and walks the children of
    ''' configuration/Usuario. For add elements whose key matches this form, a value of "1"
    ''' maximizes the window, any other value restores it, and the two color keys are converted by
    ''' Funcion.AColor. Every add element is expected to carry key and value attributes.
    ''' </summary>
    Public Sub Configuraciones()
        Dim dl As Assembly
        Dim sacarPath As String
        dl = Reflection.Assembly.GetExecutingAssembly
        sacarPath = dl.Location
        Dim RutaXML As String = sacarPath
        RutaXML = System.IO.Path.GetDirectoryName(sacarPath)
        Dim fl As New FileInfo(RutaXML & "\ElriVo.xml")
        Dim xmlArchivo As New XmlDocument
        xmlArchivo.Load(fl.FullName)
        ' The Name check skips non-element children such as comments, whose node name is not
        ' "add".
        For Each nodo As XmlNode In xmlArchivo("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoComisionProfesionales" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoComisionProfesionalesColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoComisionProfesionalesColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirror of Configuraciones: reloads the same file, overwrites only the three values for this
    ''' form and saves. A key missing from the file is not created, so nothing is stored for it.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim dl As Assembly
        Dim sacarPath As String
        dl = Reflection.Assembly.GetExecutingAssembly
        sacarPath = dl.Location
        Dim RutaXML As String = sacarPath
        RutaXML = System.IO.Path.GetDirectoryName(sacarPath)
        Dim fl As New FileInfo(RutaXML & "\ElriVo.xml")
        Dim xmlArchivo As New XmlDocument
        xmlArchivo.Load(fl.FullName)
        For Each nodo As XmlNode In xmlArchivo("configuration")("Usuario")
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoComisionProfesionales" Then
                    ' A minimized window also stores "0", so the next open starts in Normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoComisionProfesionalesColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoComisionProfesionalesColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Rewrites the whole file in place, keeping every other form's entries as loaded.
        xmlArchivo.Save(fl.FullName)
    End Sub

    ''' <summary>
    ''' Sets fonts and fore colors from the global TAMANO and CONCOLOR values by matching each
    ''' control's exact runtime type name. Only direct children of elControl are visited, which is
    ''' why Load calls it for the form and for each group box. Sizes are raised by 0.25 points, so
    ''' TAMANO1 = 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim altoLetra1, altoLetra2, altoLetra3, altoLetra4 As Single
        Dim objFuncion As New Funcion.Funcion
        altoLetra1 = TAMANO1 + 0.25
        altoLetra2 = TAMANO2 + 0.25
        altoLetra3 = TAMANO3 + 0.25
        altoLetra4 = TAMANO4 + 0.25
        For Each ctl As Control In elControl.Controls
            If ctl.GetType.Name = "TextBox" Or ctl.GetType.Name = "RadioButton" Or ctl.GetType.Name = "TxtConta" Or ctl.GetType.Name = "ComboBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", altoLetra1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR1), objFuncion.ColorGreen(CONCOLOR1), objFuncion.ColorBlue(CONCOLOR1))
            End If

            If ctl.GetType.Name = "Label" Or ctl.GetType.Name = "GroupBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", altoLetra2, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR2), objFuncion.ColorGreen(CONCOLOR2), objFuncion.ColorBlue(CONCOLOR2))
            End If

            If ctl.GetType.Name = "CheckBox" Then
                ctl.Font = New Font("Microsoft Sans Serif", altoLetra1, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR4), objFuncion.ColorGreen(CONCOLOR4), objFuncion.ColorBlue(CONCOLOR4))
            End If

            If ctl.GetType.Name = "Button" Then
                ctl.Font = New Font("Microsoft Sans Serif", altoLetra3, FontStyle.Regular, GraphicsUnit.Point, 0)
                ctl.ForeColor = Color.FromArgb(objFuncion.ColorRed(CONCOLOR3), objFuncion.ColorGreen(CONCOLOR3), objFuncion.ColorBlue(CONCOLOR3))
            End If
            ' Every child gets the Escape handler whatever its type, including labels and group
            ' boxes, so Escape closes the form from any of them.
            AddHandler ctl.KeyPress, AddressOf Salir
        Next
    End Sub

    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Teclas.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Shows text in an auto-showing, auto-hiding popup. "0" means nothing to show, which lets
    ''' callers pass lookup results straight in.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            Me.WinPopup1.WinPopupTitulo = "ElriVo"
            Me.WinPopup1.WinPopupMensaje = mensaje_desplegar
            Me.WinPopup1.WinPopupAutoHide = True
            Me.WinPopup1.WinPopupGosthSpeed = 25
            Me.WinPopup1.WinPopupAutoShow = True
            Me.WinPopup1.WinPopupGosth = True
        End If
    End Sub
    ''' <summary>
    ''' Resets every criterion. A Tag of "0" clears the stored lookup key on each box. The end date
    ''' is set to today before cargarcombobox5 rebuilds the currencies, because the rate fetch that
    ''' follows uses TextBox13.Text as its date.
    ''' </summary>
    Public Sub Limpiar()
        TextBox7.Tag = "0"
        TextBox10.Tag = "0"
        TextBox2.Tag = "0"
        TextBox13.Tag = "0"
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox10.Text = ""
        TxtMoneda1.Text = ""
        TextBox13.Text = ""
        Label3.Text = ""
        Label6.Text = ""
        Label11.Text = ""
        Label14.Text = ""
        TextBox13.Text = funFecha()
        ComboBox5.Items.Clear()
        cargarcombobox5()
        ComboBox5.Enabled = True
        ' On the first load texto has not yet filled ComboBox1, so the list is empty and setting
        ' the index would throw; CargarCombo selects the first option instead.
        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = 0
        End If
        CheckBox2.Checked = True
        Campo_clave_tablas = 0
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips and fills the sort list. The ampersands mark Alt access keys.
    ''' </summary>
    Public Sub texto()
        Me.Label7.Text = "Desde Fecha"
        Me.Label10.Text = "Hasta Fecha"
        Me.Label21.Text = "Desde Cliente Prof."
        Me.Label27.Text = "Hasta Cliente Prof."
        Me.Label30.Text = "Moneda"
        Me.Label29.Text = "Cotización"
        CheckBox3.Text = "&Listar Todos"
        CheckBox1.Text = "&Descendente"
        CheckBox2.Text = "&Recalcular Costo"
        GroupBox3.Text = "Moneda del informe"
        CargarCombo()
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Visualizar Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Fills the combo with currency descriptions from lista_moneda. The row whose PRIORIDAD is 1
    ''' becomes the default and its code goes into Tag; if several rows have it, the last one wins.
    ''' If none has it, index 0 is chosen and Tag stays "0" until the change handler resolves the
    ''' code.
    ''' </summary>
    Private Sub cargarcombobox5()
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox5.Tag = "0"
        Dim indice As Integer = 0
        While dr.Read
            Dim pos As Integer = ComboBox5.Items.Add(dr.Item("DESMONEDA"))
            If dr.Item("PRIORIDAD") = 1 Then
                ComboBox5.Tag = dr.Item("CODMONEDA")
                indice = pos
            End If
        End While
        dr.Close()
        ' Choosing the index after Clear can raise ComboBox5_SelectedIndexChanged, which replaces
        ' Tag with the code found for that item's description. With no currencies, this line
        ' throws.
        ComboBox5.SelectedIndex = indice
        ' Fetches the rate for the chosen currency and the current end date.
        MonedaCotizacion()
    End Sub
    ''' <summary>
    ''' Builds today's date as dd/MM/yyyy piece by piece; day 5 of month 3 gives "05/03/" followed
    ''' by the four-digit year, the same layout that style 103 expects in ArmarCondicion.
    ''' </summary>
    Private Function funFecha() As String
        Dim Stringfecha As String
        Stringfecha = Format(Now, "dd")
        Stringfecha = Stringfecha + "/" + Format(Now, "MM")
        Stringfecha = Stringfecha + "/" + Format(Now, "yyyy")
        funFecha = Stringfecha
    End Function
    ''' <summary>
    ''' Sets decimals, then asks for the rate of the currency code in ComboBox5.Tag on the date in
    ''' TextBox13. Adding the binding copies Cotizacion1Venta from the dataset's current row into
    ''' Text, and clearing it right after keeps that value while detaching the box from the dataset.
    ''' The Finally block shows the popup whenever the box ends empty, including after an exception.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            DecimalMoneda()
            Dim ds As New DataSet
            ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, ComboBox5.Tag, TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            Call TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox13.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. Styling comes first, then Limpiar, which also loads currencies and the
    ''' rate, then captions and sort options. Configuraciones runs last so the saved window state
    ''' and colors override designer defaults.
    ''' </summary>
    Private Sub RangoComisionVendedoresPorcentajeDetalladoPorFecha_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox2)
        AsignarEventos(GroupBox3)
        Limpiar()
        texto()
        Configuraciones()
        TextBox7.Focus()
    End Sub
    ''' <summary>
    ''' Fills the shared search globals that the BuscarCodigo dialog reads and shows it modally.
    ''' Only an OK result stores the chosen key in Campo_clave_tablas; otherwise it stays 0. The
    ''' orden parameter hides the form's orden field inside this method.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim _BuscarCodigo As New BuscarCodigo
        Dim _Funcion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        _BuscarCodigo.Text = nombre_tabla
        _BuscarCodigo.ShowDialog()
        If _BuscarCodigo.DialogResult = DialogResult.OK Then
            Dim OBJ As parametros = CType(_BuscarCodigo.ResultadoBusqueda, parametros)
            Campo_clave_tablas = OBJ.CodBuscar
        End If
        _BuscarCodigo.Dispose()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' The fields must be rebuilt before the report runs, because InformeComisionProfesionales
    ''' reads condiciones and orden.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        InformeComisionProfesionales()
    End Sub

    Private Sub ArmarCondicion()

        condiciones = ""
        orden = ""
        If CheckBox3.Checked = False Then
            Me.condiciones = Me.sentFuncion.armar_condiciones_informe(Me.condiciones, "CP.NUMCLIENTE", Me.TextBox7, Me.TextBox10, 10, 0)
            ' Single quotes are doubled so typed text cannot end the SQL literal. The text goes to
            ' the server exactly as shown in the box and is read there as dd/mm/yyyy. If both
            ' dates are empty, no date filter is added.
            If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length > 0 Then condiciones &= " AND V.FECHAVENTA BETWEEN CONVERT(DATETIME, '" & TextBox2.Text.Replace("'", "''") & "', 103) AND CONVERT(DATETIME, '" & TextBox13.Text.Replace("'", "''") & "', 103)"
            ' With only one date filled, the filter becomes a single bound: the end date alone
            ' gives <=, and the start date alone gives >=.
            If TextBox2.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length > 0 Then condiciones &= " AND V.FECHAVENTA <= CONVERT(DATETIME, '" & TextBox13.Text.Replace("'", "''") & "', 103)"
            If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length = 0 Then condiciones &= " AND V.FECHAVENTA >= CONVERT(DATETIME, '" & TextBox2.Text.Replace("'", "''") & "', 103)"
        End If

        ' The index must match the item order set in CargarCombo. An index of -1 or above 3 leaves
        ' orden empty.
        With ComboBox1
            Select Case .SelectedIndex
                Case 0
                    orden = ", NUMTIPOCOMPROORDEN "
                Case 1
                    orden = ", FECHAVENTAORDEN "
                Case 2
                    orden = ", NUMCLIENTEORDEN "
                Case 3
                    orden = ", CLIENTE"

            End Select
        End With

        ' DESC applies only to the last column added; index 1 with Descendente gives ",
        ' FECHAVENTAORDEN  DESC ".
        If CheckBox1.Checked Then orden = orden & " DESC "
    End Sub

    ''' <summary>
    ''' Accepts only digits, slash, backspace, Enter, space and asterisk; any other key becomes 0
    ''' and is swallowed. A slash is appended before a digit typed at length 2 or 5, so typing 0503
    ''' gives "05/03". Enter moves on to the end date, and * fills in today's date and is swallowed.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim Caracteres
        Caracteres = "/0123456789" & vbBack & Chr(13) & " *"
        If InStr(Caracteres, Chr(Tecla)) = 0 Then Tecla = 0
        If Tecla >= 48 And Tecla <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
            Me.TextBox2.AppendText("/")
        End If
        If Tecla = Teclas.Enter Then TextBox13.Focus()
        If Tecla = Teclas.Asterisco Then
            TextBox2.Text = Me.funFecha
            Me.Mensaje("Fecha de Hoy")
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the start date, space is rejected here. A slash is appended at length 2 or 5 for any
    ''' accepted key except backspace, Enter or a typed slash. Enter jumps to the Mostrar button.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        Dim Caracteres
        Caracteres = "/0123456789*" & vbBack & Chr(13)
        If InStr(Caracteres, Chr(Tecla)) = 0 Then Tecla = 0
        If Not (Tecla = 8) And Tecla <> 0 And Tecla <> 13 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) And e.KeyChar <> "/" Then
            Me.TextBox13.AppendText("/")
        End If
        If Tecla = Teclas.Enter Then cmdMostrar.Focus()
        If Tecla = Teclas.Asterisco Then
            TextBox13.Text = Me.funFecha
            Me.Mensaje("Fecha de Hoy")
            e.Handled = True
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys walk the boxes in the order TextBox7, TextBox10, TextBox2, TextBox13; Up goes
    ''' backwards, and each end of the chain stays put.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Non-empty text is parsed with CDate and written back in the current culture's short date
    ''' form. A parse error or a start date later than the end date shows a popup and pulls focus
    ''' back. ArmarCondicion sends this text as dd/mm/yyyy, so the two agree only when the culture's
    ''' short date has that order.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length Then
            Try
                TextBox2.Text = CDate(TextBox2.Text)
                If TextBox13.Text.Trim.Length Then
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
    ''' Same checks as the start date. An empty box is refilled with today's short date when focus
    ''' leaves it, so a blank end date does not survive validation.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length Then
            Try
                TextBox13.Text = CDate(TextBox13.Text)
                If TextBox2.Text.Trim.Length Then
                    If CDate(TextBox2.Text) > CDate(TextBox13.Text) Then
                        Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        TextBox13.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox13.Focus()
            End Try
        Else
            Dim FechaHoy As Date
            FechaHoy = Now
            TextBox13.Text = FechaHoy.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' descripcion_rango fills Label6 with the client's name for the typed number; its return value
    ''' goes to Mensaje, where "0" shows nothing. An empty box just clears the label.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length Then
            Mensaje(Me.sentFuncion.descripcion_rango(Me.TextBox7, Me.Label6, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo))
        Else
            Label6.Text = ""
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length Then
            Mensaje(Me.sentFuncion.descripcion_rango(Me.TextBox10, Me.Label14, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo))
        Else
            Label14.Text = ""
        End If
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up

            Case Keys.Down

        End Select
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Teclas.Enter Then
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the upper client box. * opens the client search; when it returns a non-zero
    ''' key, the key goes to Tag, the client number to Text and the name to the label. The asterisk
    ''' itself is always swallowed, and other keys pass through unfiltered.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Teclas.Enter Then
            TextBox10.Focus()
        End If
        If Tecla = Teclas.Asterisco Then
            Call Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Cliente", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox7_KeyPress, but for the upper bound and Label14; Enter moves on to the start
    ''' date.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = Teclas.Enter Then
            TextBox2.Focus()
        End If
        If Tecla = Teclas.Asterisco Then
            Call Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Cliente", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If CDbl(Campo_clave_tablas) <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Resolves the currency code from the chosen description into Tag, then updates the decimals
    ''' and re-fetches the rate for the current end date.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text.Trim.Length Then
            ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox5.Text, EmpCodigo, True)
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' The rate box gets 0 decimals when the company's DecimalPrincipal is false, otherwise
    ''' CANDECIMALESIMPORTE. DECIMALES works as an on/off flag rather than a count: "0" gives 0, and
    ''' any other value gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If Not sentFuncion.DecimalPrincipal(EmpCodigo) Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ComboBox5.Tag, EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' The item order is the contract with ArmarCondicion: index 0 is comprobante type, 1 is date,
    ''' 2 is client number and 3 is client surname (CLIENTE).
    ''' </summary>
    Private Sub CargarCombo()
        ComboBox1.Items.Add("Tipo de Comprobante")
        ComboBox1.Items.Add("Fecha de Comprobante")
        ComboBox1.Items.Add("Código de Cliente de la Factura")
        ComboBox1.Items.Add("Apellido de Cliente de la Factura")
        ComboBox1.SelectedIndex = 0
    End Sub

End Class
End Namespace

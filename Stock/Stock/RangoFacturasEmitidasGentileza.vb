' Collects the filters for a sales report: a branch range, a sale-number range, a voucher-type
' range, a date range, a currency and its exchange rate. ArmarCondicion turns these filters into a
' SQL WHERE fragment in condiciones. On load the form styles its controls, clears and labels the
' fields, restores its window state and colours from ElriVo.xml, and then fills in the default
' currency and its rate for the Hasta date. On closing it writes the window state and colours back
' to the file. In each field, Enter and the arrow keys move focus, '*' opens a lookup whose chosen
' key comes back through campo_clave_tablas, and Validated fills the description label or checks
' the field against its range partner. Helper results of "0" are treated as "nothing found" or
' "nothing to show".
Option Explicit On 

Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Xml
Imports System.IO
Namespace stock
''' <summary>
''' Filter form for the invoice report. It builds the WHERE fragment in condiciones and keeps its
''' window state and gradient colours in ElriVo.xml. Maximised state is stored under
''' "RangoFacturasEmitidasResumido" and the colours under the same key plus Color1/Color2.
''' </summary>
Partial Public Class RangoFacturasEmitidasGentileza
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    Dim decimales, canDecimales As Integer
    ''' <summary>
    ''' Rebuilt from scratch on every ArmarCondicion call. Each piece this file appends itself
    ''' begins with AND, so the fragment has to follow an existing condition in the final query.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionesDEV As String = ""
    ''' <summary>
    ''' Key chosen in the most recent buscar_tabla dialog. It is declared as a String but assigned
    ''' the number 0 on reset, so it holds "0" when the dialog is cancelled, and callers compare it
    ''' against 0 to detect that case.
    ''' </summary>
    Dim campo_clave_tablas As String
    Dim ann As New Funcion.Sistema
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Colour names written back to ElriVo.xml on closing. They are only set in ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        InitializeComponent()
        ' The click handler is attached once per instance, here rather than through Handles.
        ' Attaching it a second time would run the report twice per click.
        AddHandler cmdMostrar.Click, AddressOf cmdMostrar_Click
    End Sub

    ''' <summary>
    ''' Refresh forces OnPaintBackground to redraw the gradient with the new colours. The colour
    ''' names are captured so the Closing handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient that runs from TopLeftColor to
    ''' BottomRightColor. It replaces the default flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim brush As Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, for example
            ' while the form is minimised. The empty Catch then simply skips painting for that
            ' pass.
            brush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush is created inside the Try, so it can still be Nothing if its constructor
            ' threw. The check guards Dispose against that case.
            If Not brush Is Nothing Then brush.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Loads saved settings from ElriVo.xml in the folder of the executing assembly. Every "add"
    ''' element under configuration/Usuario must carry both key and value attributes, or
    ''' GetNamedItem returns Nothing and this throws. A missing file also throws from doc.Load.
    ''' </summary>
    Public Sub Configuraciones()

        Dim ws_config As Assembly = Assembly.GetExecutingAssembly
        Dim str As String = ws_config.Location
        Dim entorno = str
        ' The settings file is looked up next to the running assembly, not in the current working
        ' directory.
        entorno = Path.GetDirectoryName(str)
        Dim fi As New FileInfo(entorno + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)

        ' If either the configuration element or the Usuario element is absent, the indexer
        ' returns Nothing and the For Each throws. Only nodes named "add" are read; comments and
        ' other nodes are skipped.
        For Each element As XmlNode In doc("configuration")("Usuario")
            If element.Name = "add" Then
                If element.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumido" Then
                    ' Any stored value other than "1", including "0" or garbage, restores the
                    ' normal window state.
                    If element.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If element.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumidoColor1" Then
                    ' Color.FromName only resolves known colour names, so the stored text must be
                    ' a name such as one that Color.Name produced earlier.
                    TopLeftColor.Color = System.Drawing.Color.FromName(element.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If element.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumidoColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(element.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Styles the form's controls by font size and colour according to their type, and hooks
    ''' Escape-to-close onto each one. The form passes itself in on Load.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)

        ' This local shadows the field of the same name, so the colour helpers here run on a fresh
        ' instance.
        Dim sentFuncion As New Funcion.Funcion
        ' Each of the four font sizes is the matching global size plus a quarter point. For
        ' example, a TAMANO1 of 8 gives 8.25 pt.
        Dim tamFuente1 As Single = TAMANO1 + 0.25
        Dim tamFuente2 As Single = TAMANO2 + 0.25
        Dim tamFuente3 As Single = TAMANO3 + 0.25
        Dim tamFuente4 As Single = TAMANO4 + 0.25

        ' The loop visits only the direct children of elControl and never recurses. Controls
        ' nested inside a GroupBox or panel therefore keep their designer font and colour and get
        ' no Escape handler.
        For Each control As System.Windows.Forms.Control In elControl.Controls
            ' Salir closes the whole form on Escape from any of these controls, in addition to
            ' each field's own KeyPress handler.
            AddHandler control.KeyPress, AddressOf Salir

            ' GetType().Name is the bare class name, so a subclass with a different name falls
            ' through every branch and keeps its default style.
            If control.GetType().Name = "TextBox" Or control.GetType().Name = "RadioButton" Or control.GetType().Name = "TxtConta" Or control.GetType().Name = "ComboBox" Or control.GetType().Name = "CheckedListBox" Or control.GetType().Name = "TxtMoneda" Then   ' this would give you the type as string.
                control.Font = New Font("Microsoft Sans Serif", tamFuente1, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
                control.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If

            If control.GetType().Name = "Label" Or control.GetType().Name = "GroupBox" Then   ' this would give you the type as string.
                control.Font = New Font("Microsoft Sans Serif", tamFuente2, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
                control.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If

            If control.GetType().Name = "CheckBox" Then   ' this would give you the type as string.
                control.Font = New Font("Microsoft Sans Serif", tamFuente1, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
                control.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If

            If control.GetType().Name = "Button" Then   ' this would give you the type as string.
                control.Font = New Font("Microsoft Sans Serif", tamFuente3, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
                control.ForeColor = System.Drawing.Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If
        Next

    End Sub
    ''' <summary>
    ''' Key code 27 is Escape. Every other key is ignored here and left to the field's own KeyPress
    ''' handler.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim a As Short = Asc(e.KeyChar())
        If a = 27 Then Me.Close()
    End Sub
    ''' <summary>
    ''' A message of "0" is swallowed without a popup. This lets callers pass helper results
    ''' straight through, since the helpers return "0" when there is nothing to report.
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
    ''' Empties every input and description label, then pre-fills both dates with today, so a fresh
    ''' form filters on the current day.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TxtMoneda1.Text = ""

        Label13.Text = ""

        Label14.Text = ""

        Label15.Text = ""

        Label16.Text = ""

        Label17.Text = ""

        Label18.Text = ""

        Label19.Text = ""

        TextBox3.Text = funFecha()
        TextBox4.Text = funFecha()

    End Sub
    ''' <summary>
    ''' Rebuilds condiciones in this order: branch range, sale-number range, voucher-type range,
    ''' then date range. Single quotes in user text are doubled so the value stays inside its SQL
    ''' literal; for example, O'1 becomes 'O''1'.
    ''' </summary>
    Public Sub ArmarCondicion()
        condiciones = ""
        ' The helper receives the current fragment and returns the extended one. Its result
        ' replaces condiciones, so each later step appends to it.
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "S.NUMSUCURSAL", TextBox1, TextBox10, 10, 0)
        ' The numbers are compared as quoted strings. With both bounds filled the range is
        ' inclusive at both ends; with only one filled, the range is open on the other side. With
        ' neither filled, no number filter is added.
        If TextBox9.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones &= "AND V.NUMVENTA >= '" & TextBox9.Text.Replace("'", "''") & "' " & _
                    "AND V.NUMVENTA <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones &= "AND V.NUMVENTA >= '" & TextBox9.Text.Replace("'", "''") & "' "
        End If

        If TextBox9.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condiciones &= "AND V.NUMVENTA <= '" & TextBox2.Text.Replace("'", "''") & "' "
        End If
        ' Same pattern as the branch step, applied to the voucher-type fields TextBox5 and
        ' TextBox6.
        condiciones = sentFuncion.armar_condiciones_informe(condiciones, "TC.NUMTIPOCOMPRO", TextBox5, TextBox6, 10, 0)
        ''FECHAS
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            ' The dates go to SQL Server as text inside CAST(... AS DATETIME), so the server's
            ' date settings decide how a value like 05/03 is read. BETWEEN includes both ends.
            ' Unlike the number pieces, these fragments begin with a space.
            condiciones &= " AND V.FECHAVENTA BETWEEN " & _
                           "CAST('" & TextBox3.Text.Trim.Replace("'", "''") & "' " & _
                           "AS DATETIME)" & _
                           " AND CAST('" & TextBox4.Text.Trim.Replace("'", "''") & "' " & _
                           "AS DATETIME) "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones &= " AND V.FECHAVENTA >= " & "CAST('" & TextBox3.Text.Trim.Replace("'", "''") & "'AS DATETIME) "
        End If

        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condiciones &= " AND V.FECHAVENTA <= " & "CAST('" & TextBox4.Text.Trim.Replace("'", "''") & "' " & _
            "AS DATETIME) "
        End If
    End Sub
    ''' <summary>
    ''' Sets two decimal counts. The rate box uses zero decimals when the company has no
    ''' main-currency decimals. canDecimales depends on the DECIMALES column of the currency
    ''' currently typed in TextBox7.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If


        ' A "0" from Descripcion_Tabla, meaning either a row with no decimals or no row at all,
        ' gives zero decimals. Anything else uses the global CANDECIMALESIMPORTE.
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    ''' <summary>
    ''' Sets the captions in Spanish. It also gives the rate box the default number of decimals,
    ''' which DecimalMoneda may later reduce to zero.
    ''' </summary>
    Public Sub Texto()
        Label16.Text = "Desde Sucursal"
        Label17.Text = "Hasta Sucursal"


        Label1.Text = "Desde Numero"
        Label2.Text = "Hasta Numero"

        Label3.Text = "Desde Fecha de Movimiento"
        Label4.Text = "Hasta Fecha de Movimiento"

        Label6.Text = "Desde Tipo de Comprobante"
        Label5.Text = "Hasta Tipo de Comprobante"

        Label7.Text = "Moneda"
        Label8.Text = "Cotización"


        cmdMostrar.Text = "&Mostrar"

        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")


    End Sub
    ''' <summary>
    ''' Builds today as dd/MM/yyyy from three separate Format calls. For example, day 5 of month 3
    ''' gives "05/03/" followed by the four-digit year.
    ''' </summary>
    Private Function funFecha() As String
        Dim Hoy As String = Format(Now, "dd")
        Hoy = Hoy & "/" & Format(Now, "MM")
        Hoy = Hoy & "/" & Format(Now, "yyyy")
        Return Hoy
    End Function

    ''' <summary>
    ''' The order matters. Controls are styled first, fields are cleared and captioned next, and
    ''' then saved settings are applied. Limpiar must fill TextBox4 with today before
    ''' MonedaPredeterminada runs, because the rate lookup reads that date.
    ''' </summary>
    Private Sub RangoFacturasEmitidasResumido_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        ' At this point TextBox7 is still empty after Limpiar, so this first pass works without a
        ' currency. MonedaPredeterminada calls DecimalMoneda again once the default currency is
        ' filled in.
        DecimalMoneda()

        MonedaPredeterminada()

        cmdMostrar.Focus()
    End Sub
    ''' <summary>
    ''' Opens the generic code-search dialog on the given table and column names. It leaves the
    ''' chosen key in campo_clave_tablas. The orden argument is accepted but not read here.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim miform As New BuscarCodigo
        ' The key is reset before the dialog opens, so a cancelled search leaves "0". Every caller
        ' tests for this to clear its field.
        campo_clave_tablas = 0
        ' These assignments go to variables outside this class and are made before ShowDialog, so
        ' they hold this search's table and columns while the dialog is open.
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        miform.Text = nombre_tabla
        miform.ShowDialog()
        If miform.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros
            resultado = miform.ResultadoBusqueda
            ' Only an OK result replaces the reset value. Closing the dialog any other way leaves
            ' "0".
            campo_clave_tablas = resultado.CodBuscar
        End If
        miform.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the current state back into ElriVo.xml. Only keys already in the file are updated;
    ''' missing keys are not added. The file sits in the program folder, and if it cannot be
    ''' written, Save throws from inside this handler.
    ''' </summary>
    Private Sub RangoFacturasEmitidasResumido_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Rereads the file from disk rather than keeping the copy loaded in Configuraciones, so
        ' other entries changed meanwhile in the file are not overwritten.
        Dim ws_config As Assembly = Assembly.GetExecutingAssembly
        Dim str As String = ws_config.Location
        Dim entorno = str
        entorno = Path.GetDirectoryName(str)
        Dim fi As New FileInfo(entorno + "\ElriVo.xml")
        Dim doc As New XmlDocument
        doc.Load(fi.FullName)

        For Each element As XmlNode In doc("configuration")("Usuario")
            If element.Name = "add" Then
                If element.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumido" Then
                    ' Mirrors Configuraciones: "1" is stored for maximised and "0" for any other
                    ' state, including minimised.
                    If Me.WindowState = FormWindowState.Maximized Then
                        element.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        element.Attributes.GetNamedItem("value").Value = "0"
                    End If

                End If
                If element.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumidoColor1" Then
                    element.Attributes.GetNamedItem("value").Value = Color1
                End If
                If element.Attributes.GetNamedItem("key").Value = "RangoFacturasEmitidasResumidoColor2" Then
                    element.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Saving rewrites the whole document in place, keeping the original ten fields and layout
        ' apart from the values edited above.
        doc.Save(fi.FullName)

    End Sub


    ''' <summary>
    ''' The Up and Down keys move through the fields as a ring of ten. Going Down, the order is
    ''' TextBox4, TextBox1, TextBox10, TextBox9, TextBox2, TextBox5, TextBox6, TextBox7, TxtMoneda1,
    ''' TextBox3, and then back to TextBox4. Up walks the same ring in reverse.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox10.Focus()
            Case Keys.Down
                Me.TextBox2.Focus()
        End Select
        Exit Sub
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox1.Focus()
            Case Keys.Down
                Me.TextBox9.Focus()
        End Select
        Exit Sub
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox4.Focus()
            Case Keys.Down
                Me.TextBox10.Focus()
        End Select
        Exit Sub
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox9.Focus()
            Case Keys.Down
                Me.TextBox5.Focus()
        End Select
        Exit Sub
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TxtMoneda1.Focus()
            Case Keys.Down
                Me.TextBox4.Focus()
        End Select
        Exit Sub
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox3.Focus()
            Case Keys.Down
                Me.TextBox1.Focus()
        End Select
        Exit Sub
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox2.Focus()
            Case Keys.Down
                Me.TextBox6.Focus()
        End Select
        Exit Sub
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox5.Focus()
            Case Keys.Down
                Me.TextBox7.Focus()
        End Select
        Exit Sub
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox6.Focus()
            Case Keys.Down
                Me.TxtMoneda1.Focus()
        End Select
        Exit Sub
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Me.TextBox7.Focus()
            Case Keys.Down
                Me.TextBox3.Focus()
        End Select
        Exit Sub
    End Sub

    ''' <summary>
    ''' Enter (13) moves to the upper sale number. '*' (42) opens a search over sales, listing each
    ''' sale with its date, and binds the chosen sale number into this box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim a As Short = Asc(e.KeyChar())
        If a = 13 Then Me.TextBox2.Focus()
        If a = 42 Then
            Dim dsverificador As New DataSet
            ' The fourth argument is an SQL expression, not a column name. Style 103 formats
            ' FECHAVENTA as dd/mm/yyyy for display in the dialog.
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)")
            TextBox9.DataBindings.Clear()
            dsverificador.Dispose()
            dsverificador.Clear()
            dsverificador = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", campo_clave_tablas, EmpCodigo)
            ' Unlike the currency fields, this binding is left in place, so the box keeps showing
            ' the NUMCODIGO value of the dataset returned for the chosen key. After a cancelled
            ' search that key is "0".
            TextBox9.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsverificador, "Table.NUMCODIGO"))
            e.Handled = True
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Upper branch. Enter moves to the lower sale number, and '*' searches branches by
    ''' description.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim a As Short = Asc(e.KeyChar())
        If a = 13 Then Me.TextBox9.Focus()
        If a = 42 Then
            ' Zeroing the code makes the final line mark the key as handled, so the '*' is not
            ' typed into the box.
            a = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")

            ' A cancelled search clears the number, the Tag and the description. A chosen key puts
            ' the key in Tag and fetches the visible number and the description for it.
            If campo_clave_tablas = 0 Then
                TextBox10.Tag = 0
                TextBox10.Text = ""
                Label19.Text = ""
            Else
                TextBox10.Tag = campo_clave_tablas
                TextBox10.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label19.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                ' "0" from the description lookup means no row was found, so it is shown as blank.
                If Label19.Text = "0" Then Label19.Text = ""
            End If
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Lower branch. It works like TextBox10 but fills Label18, and Enter moves on to the upper
    ''' branch.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim a As Short = Asc(e.KeyChar())
        If a = 13 Then Me.TextBox10.Focus()
        If a = 42 Then
            a = 0
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL")

            If campo_clave_tablas = 0 Then
                TextBox1.Tag = 0
                TextBox1.Text = ""
                Label18.Text = ""
            Else
                TextBox1.Tag = campo_clave_tablas
                TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", campo_clave_tablas, EmpCodigo)
                If Label18.Text = "0" Then Label18.Text = ""
            End If
        End If
        If a = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Upper sale number. It searches like TextBox9, and Enter moves on to the lower voucher type.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim a As Short = Asc(e.KeyChar())
        If a = 13 Then Me.TextBox5.Focus()
        If a = 42 Then
            Dim dsverificador As New DataSet
            buscar_tabla("VENTAS", "NUMVENTA", "CODVENTA", "CONVERT(VARCHAR(10),FECHAVENTA,103)")
            TextBox2.DataBindings.Clear()
            dsverificador.Dispose()
            dsverificador.Clear()
            dsverificador = sentFuncion.DsRecorrerTabla("NUMVENTA", "VENTAS", "CODVENTA", campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsverificador, "Table.NUMCODIGO"))
            e.Handled = True
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Lower date. Keys outside digits, '/', Backspace (8), Enter and '*' are swallowed. When a
    ''' digit is typed after 2 or 5 characters, a slash is added first, so typing 01032 produces
    ''' 01/03/2.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim a As Short = Asc(e.KeyChar())
        Dim ValidKeyChars As Object = "0123456789/" & Chr(8) & vbCr & "*"
        If InStr(ValidKeyChars, Chr(a)) = 0 Then
            a = 0
        Else
            ' The slash is only added for digits and only at those two lengths. Pasted text or
            ' edits in the middle of the text are not reformatted.
            If a >= 48 And a <= 57 And (TextBox3.Text.Length = 2 Or TextBox3.Text.Length = 5) Then
                TextBox3.AppendText("/")
            End If
            If a = 13 Then Me.TextBox4.Focus()
            If a = 42 Then
                ' '*' replaces whatever was typed with today's date and tells the user so.
                ' e.Handled keeps the '*' itself out of the box.
                TextBox3.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Desde")
                e.Handled = True
            End If
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same masking as the lower date. Enter here is the last step of the Enter chain and moves
    ''' focus to the show button instead of wrapping round.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim a As Short = Asc(e.KeyChar())
        Dim ValidKeyChars As Object = "0123456789/" & Chr(8) & vbCr & "*"
        If InStr(ValidKeyChars, Chr(a)) = 0 Then
            a = 0
        Else
            If a >= 48 And a <= 57 And (TextBox4.Text.Length = 2 Or TextBox4.Text.Length = 5) Then
                TextBox4.AppendText("/")
            End If
            If a = 13 Then Me.cmdMostrar.Focus()
            If a = 42 Then
                TextBox4.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Lower voucher type. It searches TIPOCOMPROBANTE, keeps the chosen key in Tag and the number
    ''' in Text, and shows the description in Label13.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim a As Short = Asc(e.KeyChar())
        If a = 13 Then Me.TextBox6.Focus()
        If a = 42 Then
            a = 0
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")


            If campo_clave_tablas = 0 Then
                TextBox5.Tag = 0
                TextBox5.Text = ""
                Label13.Text = ""
            Else
                TextBox5.Tag = campo_clave_tablas
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                If Label13.Text = "0" Then Label13.Text = ""
            End If
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Upper voucher type. It works like TextBox5 but fills Label14, and Enter moves on to the
    ''' currency.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim a As Short = Asc(e.KeyChar())
        If a = 13 Then Me.TextBox7.Focus()
        If a = 42 Then
            a = 0
            buscar_tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO")


            If campo_clave_tablas = 0 Then
                TextBox6.Tag = 0
                TextBox6.Text = ""
                Label14.Text = ""
            Else
                TextBox6.Tag = campo_clave_tablas
                TextBox6.Text = sentFuncion.Descripcion_Tabla("NUMTIPOCOMPRO", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                Label14.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "CODCOMPROBANTE", campo_clave_tablas, EmpCodigo)
                If Label14.Text = "0" Then Label14.Text = ""
            End If
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Currency. '*' opens a different search form loaded with this company's currencies. An OK
    ''' result stores the currency code in Tag and shows its number and description.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim a As Short = Asc(e.KeyChar())
        Dim campos As String
        Dim dondes As String
        If a = 13 Then Me.TxtMoneda1.Focus()
        If a = 42 Then
            campos = "RTRIM(DESMONEDA)"
            ' The comparison value is left open here; EmpCodigo is passed separately to
            ' Buscar_Tabla together with this text.
            dondes = "CODEMPRESA = "
            Dim Mitabla As New Buscar
            Dim funcionBuscar As New Funcion.Funcion

            Mitabla.Text = "Moneda"
            Mitabla.Cargar_Datos(funcionBuscar.Buscar_Tabla("CODMONEDA", "NUMMONEDA", campos, "MONEDA", dondes, EmpCodigo, 1))
            Mitabla.ShowDialog()

            If Mitabla.DialogResult = Windows.Forms.DialogResult.OK Then
                Dim resultado As parametros
                resultado = Mitabla.ResultadoBusqueda
                TextBox7.Tag = resultado.CodBuscar
                ' Text and description are looked up by the code held in Tag, not by the number
                ' the user may have typed before pressing '*'.
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo)
                Label15.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox7.Tag, EmpCodigo)
            End If
            Mitabla.Dispose()
            e.Handled = True
        End If
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Enter moves from the rate to the lower date, continuing the same order the arrow keys use.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim a As Short = Asc(e.KeyChar())
        If a = 13 Then Me.TextBox3.Focus()
        If a = 0 Then e.Handled = True
    End Sub
    Private Sub ComboBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim a As Short = Asc(e.KeyChar())
        If a = 13 Then Me.cmdMostrar.Focus()
        If a = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Loads the company's default currency, chosen with PRIORIDAD, into TextBox7 and Label15. It
    ''' then recomputes the decimals and fetches the rate. Any error is swallowed, and the user is
    ''' only warned if TextBox7 ends up empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMoneda As New DataSet

            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")

            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()

            ' Adding the bindings copies the first row's number, code and description into the
            ' controls.
            Label15.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New System.Windows.Forms.Binding("Tag", dsMoneda, "Table.CODMONEDA"))


            ' Clearing the bindings straight away leaves the copied values as plain text and Tag,
            ' so later edits do not write back into the dataset.
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()

            ' DecimalMoneda reads TextBox7, so it has to run after the currency number is filled
            ' in. MonedaCotizacion needs the code in Tag for the same reason.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox7.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the sale rate for the currency code in TextBox7.Tag on the date in TextBox4 and
    ''' shows it in the rate box. It is called whenever the currency changes.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsCotizacion As New DataSet

            dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox7.Tag, TextBox4.Text)

            TxtMoneda1.DataBindings.Clear()
            ' The bind-then-clear pattern copies Cotizacion1Venta from the first row into the box
            ' without leaving a live binding.
            TxtMoneda1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            ' The text just copied from the dataset is handed to TxtMoneda1.TextoSQL.
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            ' On any error the rate is blanked, so the Finally block below warns that there is no
            ' rate for that date.
            TxtMoneda1.Text = ""
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox4.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The typed branch number is looked up by NUMSUCURSAL. The '*' search, by contrast, looks it
    ''' up by key.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)
            If Label18.Text = "0" Then Label18.Text = ""
        Else
            Label18.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Shows the upper branch description, then checks that the lower branch does not exceed the
    ''' upper one.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            Label19.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox10.Text, EmpCodigo)
            If Label19.Text = "0" Then Label19.Text = ""
        Else
            Label19.Text = ""
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            ' If either value is not numeric, the two are compared as strings; otherwise they are
            ' compared as numbers. For example, 9 and 10 pass as numbers, whereas as strings "9" >
            ' "10" would wrongly report an error.
            If Not (IsNumeric(TextBox1.Text) And IsNumeric(TextBox10.Text)) Then
                If TextBox1.Text > TextBox10.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    ' Focus goes back to the lower branch box so the user corrects the start of
                    ' the range.
                    TextBox1.Focus()
                End If
            Else
                If Val(TextBox1.Text) > Val(TextBox10.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox1.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only warns when the typed sale number is not found for this company. Focus is not moved, so
    ''' the user can carry on.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMVENTA", "VENTAS", "NUMVENTA", TextBox2.Text, EmpCodigo) = False Then
                Mensaje("No exite esa factura")
            Else

            End If
        Else

        End If
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        If TextBox9.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMVENTA", "VENTAS", "NUMVENTA", TextBox9.Text, EmpCodigo) = False Then
                Mensaje("No existe esa factura")
            Else

            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Checks the lower date. If it parses, it is rewritten in the system short-date form and
    ''' compared with the upper date when that one is filled.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim() <> "" Then
            If IsDate(TextBox3.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox3.Focus()
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 Then
            Try ' compruebo que la fecha ingresada sea la correcta
                ' CDate returns a Date, and assigning it to Text turns it back into a string in
                ' the current culture's short-date format. This normalises entries such as 1/3/24.
                TextBox3.Text = CDate(TextBox3.Text)
                'en el caso que la fecha Hasta este llena ,compruebo que la fecha desde sea 
                'menor que la fecha Hasta

                If TextBox4.Text.Trim.Length <> 0 Then


                    ' An equal pair of dates is accepted; only an upper date earlier than the
                    ' lower one raises the message.
                    If CDate(TextBox4.Text) < CDate(TextBox3.Text) Then
                        Mensaje("La fecha desde debe ser menor")
                        TextBox3.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox3.Focus()
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the lower-date check. Here the upper date is normalised and compared against the
    ''' lower date.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim() <> "" Then
            If IsDate(TextBox4.Text) = False Then
                Mensaje("No ha ingresado una fecha correcta")
                TextBox4.Focus()
            End If
        End If
        If TextBox4.Text.Trim.Length <> 0 Then
            Try ' compruebo que la fecha ingresada sea la correcta
                TextBox4.Text = CDate(TextBox4.Text)

                'en el caso que la fecha Desde este llena ,compruebo que la fecha Hasta sea 
                'mayor que la fecha Desde

                If TextBox3.Text.Trim.Length <> 0 Then
                    If CDate(TextBox3.Text) > CDate(TextBox4.Text) Then
                        Mensaje("La fecha Hasta debe ser mayor")
                        TextBox4.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox4.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows the description for the typed lower voucher-type number, or blank when it is not found
    ''' ("0") or the field is empty.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim.Length > 0 Then
            Label13.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox5.Text, EmpCodigo)
            If Label13.Text = "0" Then Label13.Text = ""
        Else
            Label13.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same lookup for the upper voucher type, shown in Label14.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        If TextBox6.Text.Trim.Length > 0 Then
            Label14.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox6.Text, EmpCodigo)
            If Label14.Text = "0" Then Label14.Text = ""
        Else
            Label14.Text = ""
        End If
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' The helper's result goes straight to Mensaje, where "0" shows nothing.
        Mensaje(sentFuncion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox7, Label15, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))
        ' A filled currency gets its decimals and rate recomputed. Clearing the field instead
        ' reloads the default currency and its rate.
        If TextBox7.Text.Trim <> "" Then
            DecimalMoneda()
            MonedaCotizacion()
        Else
            MonedaPredeterminada()
        End If
    End Sub

    Private Sub WinPopup1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WinPopup1.Load

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
End Class
End Namespace

' Collects range filters for a pending-documents report and shows the report in a viewer window.
' The filters cover branch, client, document type, date, currency, seller and agreement company,
' plus a display currency and its exchange rate. On load the form styles its controls, clears and
' captions the fields, restores window state and gradient colours from ElriVo.xml, resolves the
' default currency and pre-fills the current branch; closing writes those settings back. Lookup
' fields move on with Enter, open a search dialog with "*" (its result arrives in the shared
' Campo_* variables) and, once validated, check the typed number and fill a description label.
' cmdMostrar runs Validaciones, then ArmarCondicion to fill the condition and date-column fields,
' then InformeDocumentosPendientes, which reads them, so that order must hold.
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class RangoDocumentosPendientes
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Report-data builder; its InfDocumentosPendientes result becomes the data source of the
    ''' Crystal report.
    ''' </summary>
    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Shared lookup helper used for default values, existence checks, descriptions and exchange
    ''' rates, all scoped by EmpCodigo.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion

    ''' <summary>
    ''' Gradient colour names written back to ElriVo.xml when the form closes; they are assigned
    ''' only in ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' WHERE fragments for the document-side query joined with the FC/V aliases, rebuilt from
    ''' scratch by each ArmarCondicion call.
    ''' </summary>
    Dim condiciones1 As String = ""
    ''' <summary>
    ''' Same filters as condiciones1 but on the PC/P aliases, so the second document set gets
    ''' matching restrictions.
    ''' </summary>
    Dim condiciones2 As String = ""
    ''' <summary>
    ''' Branch, client, seller and agreement-company filters, built on the S, CL and VN aliases.
    ''' </summary>
    Dim condicionesCliente As String = ""
    ''' <summary>
    ''' Date column chosen in ArmarCondicion from the list selection: a name for the report and one
    ''' column per document set.
    ''' </summary>
    Dim tipofecha As String
    Dim tipoFecha1 As String
    Dim tipoFecha2 As String
    ''' <summary>
    ''' Decimal count sent to the report: 0 when the display currency's DECIMALES is "0", otherwise
    ''' CANDECIMALESIMPORTE (set in DecimalMoneda).
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Code and base rate of the default currency, captured in MonedaPredeterminada and passed to
    ''' the report beside the user's chosen display currency.
    ''' </summary>
    Dim codMonedaLimiteCredito As Long
    Dim cotizacionLimiteCredito As String

    ''' <summary>
    ''' Builds the designer controls; data loading waits for the Load event.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs when either colour picker changes. It repaints so OnPaintBackground redraws the
    ''' gradient with the new colours, and records both colour names for the closing handler to
    ''' save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, _
                        ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()

        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub


    ''' <summary>
    ''' Paints a diagonal gradient from the top-left colour to the bottom-right colour across the
    ''' whole client area, replacing the default background fill.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( _
       ByVal e As System.Windows.Forms.PaintEventArgs)

        'Using the LinearGradientBrush class requires a 
        'reference the System.Drawing.Drawing2D namespace. 
        Dim b As Brush

        ' Any exception from building the brush or filling is swallowed, leaving the background
        ' unpainted; for example, LinearGradientBrush rejects a zero-sized rectangle, as when the
        ' form is minimized.
        Try
            ' Pass our colour picker controls to the linear 
            ' gradient brush. 
            b = New _
                System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
                TopLeftColor.Color, BottomRightColor.Color, _
            System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(b, Me.ClientRectangle)

        Catch
        Finally
            ' The brush is released whether or not the fill succeeded.
            If Not b Is Nothing Then b.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Forces a full repaint so the gradient is recomputed for the new client rectangle rather than
    ''' only in the newly exposed strip.
    ''' </summary>
    Private Sub RangoDocumentosPendientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads per-user settings from ElriVo.xml beside the executing assembly. These are "add"
    ''' entries under configuration/Usuario with key and value attributes. A value of "1" means
    ''' maximized, and missing keys leave the designer defaults.
    ''' </summary>
    Sub Configuraciones()

        ' The settings file sits in the same directory as the running assembly.
        Dim miAssembly As Assembly
        miAssembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim unPath As String = miAssembly.Location
        Dim ruta As String = unPath
        ruta = System.IO.Path.GetDirectoryName(unPath)

        Dim fichConfig As New FileInfo(ruta & "\ElriVo.xml")
        Dim docConfig As New XmlDocument()
        ' With no resolver, external DTDs or entities referenced by the file are not fetched while
        ' loading.
        docConfig.XmlResolver = Nothing

        ' A missing or malformed file throws here, and the exception leaves Configuraciones and
        ' reaches the Load handler.
        docConfig.Load(fichConfig.FullName)
        Dim nodo As XmlNode
        ' The indexers return the first child element with each name; if either is absent the
        ' result is Nothing and the loop below fails.
        Dim elemento As XmlNode = docConfig("configuration")("Usuario")
        ' Only "add" elements are considered; any other child nodes fall through the name test.
        For Each nodo In elemento
            If nodo.Name = "add" Then
                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientes" Then
                    If nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientesColor1" Then
                    ' Color.FromName gives a colour with all ARGB components zero for a name it
                    ' does not recognise.
                    TopLeftColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientesColor2" Then
                    BottomRightColor.Color = System.Drawing.Color.FromName(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: the same three keys are located and overwritten in place, then the
    ''' whole document is saved. Keys absent from the file are not created, so only settings already
    ''' present persist.
    ''' </summary>
    Private Sub RangoDocumentosPendientes_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'Guarda las configuraciones del Usuario
        Dim miAssembly As Assembly
        miAssembly = System.Reflection.Assembly.GetExecutingAssembly()

        Dim unPath As String = miAssembly.Location
        Dim ruta As String = unPath
        ruta = System.IO.Path.GetDirectoryName(unPath)

        Dim fichConfig As New FileInfo(ruta & "\ElriVo.xml")
        Dim docConfig As New XmlDocument()
        docConfig.XmlResolver = Nothing

        docConfig.Load(fichConfig.FullName)
        Dim nodo As XmlNode
        Dim elemento As XmlNode = docConfig("configuration")("Usuario")
        For Each nodo In elemento
            If nodo.Name = "add" Then

                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientes" Then
                    ' "1" for maximized and "0" otherwise, matching the test Configuraciones
                    ' applies when reading.
                    If Me.WindowState = FormWindowState.Maximized Then
                        nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientesColor1" Then
                    nodo.Attributes.GetNamedItem("value").Value = (Color1)
                End If
                If nodo.Attributes.GetNamedItem("key").Value = "RangoDocumentosPendientesColor2" Then
                    nodo.Attributes.GetNamedItem("value").Value = (Color2)
                End If
            End If
        Next

        ' Overwrites ElriVo.xml; a failure to write propagates out of the Closing handler.
        docConfig.Save(fichConfig.FullName)
    End Sub

    ''' <summary>
    ''' Applies fonts and colours to the direct children of elControl only, not to controls nested
    ''' inside containers, and attaches the Escape handler to each child. Type matching compares the
    ''' exact runtime class name, so a subclass with another name receives no styling. Font sizes
    ''' are the TAMANO settings plus 0.25 points; for example, a TAMANO1 that converts to 8 gives
    ''' 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Windows.Forms.Control)

        Dim elDato As System.Windows.Forms.Control

        ' Local helper that splits the stored colour values into red, green and blue components.
        Dim Funcion As New Funcion.Funcion


        Dim tamaño1 As Single = CType(TAMANO1, Double) + 0.25
        Dim tamaño2 As Single = CType(TAMANO2, Double) + 0.25
        Dim tamaño3 As Single = CType(TAMANO3, Double) + 0.25
        Dim tamaño4 As Single = CType(TAMANO4, Double) + 0.25

        ' Every direct child gets the Escape handler, even those whose type matches none of the
        ' style groups below.
        For Each elDato In elControl.Controls
            AddHandler elDato.KeyPress, AddressOf Salir
            ' Text-entry and selection controls: first font size and CONCOLOR1.
            If elDato.GetType.Name = "TextBox" Or _
                elDato.GetType.Name = "RadioButton" Or _
                elDato.GetType.Name = "TxtConta" Or _
                elDato.GetType.Name = "FlatComboBox" Or _
                elDato.GetType.Name = "CheckedListBox" Or _
                elDato.GetType.Name = "TxtMoneda" Then

                elDato.Font = New Font("Microsoft Sans Serif", tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each component is narrowed to Byte; a component outside 0–255 raises an overflow
                ' exception here.
                elDato.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(Principal.CONCOLOR1), Byte), _
                                               CType(Funcion.ColorGreen(Principal.CONCOLOR1), Byte), _
                                               CType(Funcion.ColorBlue(Principal.CONCOLOR1), Byte))
            End If
            ' Captions and frames: second font size and CONCOLOR2.
            If elDato.GetType.Name = "Label" Or _
                elDato.GetType.Name = "GroupBox" Then

                elDato.Font = New Font("Microsoft Sans Serif", tamaño2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elDato.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(Principal.CONCOLOR2), Byte), _
                                               CType(Funcion.ColorGreen(Principal.CONCOLOR2), Byte), _
                                               CType(Funcion.ColorBlue(Principal.CONCOLOR2), Byte))
            End If
            ' Check boxes share the input font size but take CONCOLOR4.
            If elDato.GetType.Name = "CheckBox" Then

                elDato.Font = New Font("Microsoft Sans Serif", tamaño1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elDato.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(Principal.CONCOLOR4), Byte), _
                                               CType(Funcion.ColorGreen(Principal.CONCOLOR4), Byte), _
                                               CType(Funcion.ColorBlue(Principal.CONCOLOR4), Byte))
            End If
            ' Buttons: third font size and CONCOLOR3.
            If elDato.GetType.Name = "Button" Then

                elDato.Font = New Font("Microsoft Sans Serif", tamaño3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                elDato.ForeColor = Color.FromArgb(CType(Funcion.ColorRed(Principal.CONCOLOR3), Byte), _
                                               CType(Funcion.ColorGreen(Principal.CONCOLOR3), Byte), _
                                               CType(Funcion.ColorBlue(Principal.CONCOLOR3), Byte))

            End If
        Next

    End Sub

    ''' <summary>
    ''' Escape's character code (27) equals the numeric value of Keys.Escape, so the comparison
    ''' holds and closes the form from any child that received the handler.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim caracter As Short
        caracter = Asc(e.KeyChar)

        If caracter = System.Windows.Forms.Keys.Escape Then Me.Close()

    End Sub

    ''' <summary>
    ''' The string "0" means there is nothing to show, so callers such as the date handlers can pass
    ''' a control's Mensaje through unconditionally. Otherwise the popup is set to appear on its own
    ''' and fade out at speed 25.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup2.WinPopupTitulo = "ElriVo"
            WinPopup2.WinPopupMensaje = mensaje_desplegar
            WinPopup2.WinPopupAutoHide = True
            WinPopup2.WinPopupGosthSpeed = 25
            WinPopup2.WinPopupAutoShow = True
            WinPopup2.WinPopupGosth = True
        End If
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips and rebuilds the date-type list. Item index 0 is emission and
    ''' index 1 is due date, the indices ArmarCondicion tests.
    ''' </summary>
    Sub texto()

        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        Label3.Text = "Desde Cliente"
        Label4.Text = "Hasta Cliente"
        Label20.Text = "Desde Moneda"
        Label22.Text = "Hasta Moneda"
        Label26.Text = "Desde Comprobante"
        Label25.Text = "Hasta Comprobante"
        Label11.Text = "Moneda"
        Label12.Text = "Cotizacion"
        Label50.Text = "Desde Vendedor"
        Label51.Text = "Hasta Vendedor"
        Label10.Text = "Desde Sucursal"
        Label9.Text = "Hasta Sucursal"

        ' Single selection keeps SelectedIndex meaningful for the check-exclusion handler and for
        ' the date column choice.
        CheckedListBox1.SelectionMode = Windows.Forms.SelectionMode.One
        FlatCheckBox2.Text = "Título en todas las páginas"
        ' The second exchange rate is still loaded into this hidden box by MonedaCotizacion.
        TxtMoneda2.Visible = False
        ' Clearing first keeps repeated calls from duplicating the two items.
        CheckedListBox1.Items.Clear()
        CheckedListBox1.Items.Add("Emision", True)
        CheckedListBox1.Items.Add("Vencimiento", False)

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub

    ''' <summary>
    ''' Resets every criterion and label to empty, puts today in the upper date, restores the
    ''' default display currency and starts at the first branch field. Tags are left as they were;
    ''' ArmarCondicion reads txtEmpresaConvenio.Tag only when its Text is non-empty.
    ''' </summary>
    Sub limpiar()

        txtEmpresaConvenio.Text = ""
        lblEmpresaConvenio.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox7.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox12.Text = ""
        TextBox13.Text = ""
        TxtMoneda1.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label7.Text = ""
        Label8.Text = ""
        Label21.Text = "" 'Moneda
        Label23.Text = "" 'Moneda
        Label15.Text = "" 'Moneda
        Label19.Text = ""
        Label24.Text = ""
        Label52.Text = ""
        Label53.Text = ""
        Label6.Text = ""
        Label5.Text = ""
        ' Only the check marks are reset; ArmarCondicion chooses the date column from
        ' SelectedIndex, which this does not change.
        CheckedListBox1.SetItemChecked(0, True)
        CheckedListBox1.SetItemChecked(1, False)
        ' The upper date bound defaults to today as built by funFecha.
        Fecha2.Text = funFecha()
        FlatCheckBox2.Checked = False

        'obtener moneda predeterminada
        MonedaPredeterminada()
        ' Focus returns to the first branch field, the start of the Enter and arrow navigation
        ' chain.
        TextBox2.Focus()

    End Sub

    ''' <summary>
    ''' Builds today's date as two-digit day, two-digit month and four-digit year. Formatting each
    ''' part separately and concatenating keeps the separator a literal slash whatever the culture's
    ''' date separator is.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now, "dd")
        funFecha = funFecha & "/" & Format(Now, "MM")
        funFecha = funFecha & "/" & Format(Now, "yyyy")
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, turning O'Neil into
    ''' O''Neil; Nothing is returned unchanged.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        If valor Is Nothing Then Return valor
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Loads the company's default currency (ordered by PRIORIDAD) and binds its description,
    ''' number and code to Label15 and TextBox7. It then records the code, sets decimals, loads
    ''' today's rate and keeps the base rate. Any exception skips the remaining steps, but the
    ''' Finally block still warns if no currency number ended up in TextBox7.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dtsMoneda As New DataSet
            dtsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            ' Bindings are cleared first because adding a second binding for the same property of
            ' a control raises an ArgumentException.
            TextBox7.DataBindings.Clear()
            Label15.DataBindings.Clear()
            Label15.DataBindings.Add(New Binding("Text", dtsMoneda, "Table.DESMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Text", dtsMoneda, "Table.NUMMONEDA"))
            TextBox7.DataBindings.Add(New Binding("Tag", dtsMoneda, "Table.CODMONEDA"))

            ' The bound Tag holds CODMONEDA; a value that cannot convert to Long jumps to the
            ' Catch and skips the rate lookup.
            codMonedaLimiteCredito = TextBox7.Tag
            ' Order matters: DecimalMoneda reads TextBox7.Text, MonedaCotizacion reads
            ' TextBox7.Tag, and the base rate can only be captured after MonedaCotizacion has
            ' filled TxtMoneda1.
            DecimalMoneda()
            MonedaCotizacion()
            cotizacionLimiteCredito = TxtMoneda1.TxtMonedaBase
        Catch
        Finally
            ' Runs even after an exception, so a failed lookup still tells the user to define a
            ' default currency.
            If TextBox7.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Fetches today's selling rates for the currency whose code is in TextBox7.Tag. The date is
    ''' the current day, not the report dates. The first rate goes to TxtMoneda1 and the second to
    ''' the hidden TxtMoneda2. Errors are shown in full in a message box, and the Finally block
    ''' warns when no rate was found.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dtsMonCot As New DataSet
            dtsMonCot = sentFuncion.Moneda_Cotizacion(EmpCodigo, _
                                                         TextBox7.Tag, _
                                                         funFecha)

            ' Earlier bindings are removed so the next Add does not clash with an existing Text
            ' binding.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.DataBindings.Add(New Binding("Text", dtsMonCot, "Table.Cotizacion1Venta"))
            TxtMoneda2.DataBindings.Add(New Binding("Text", dtsMonCot, "Table.Cotizacion2Venta"))

            ' Binding pulled the first row's values into Text; unbinding immediately leaves those
            ' values as plain text the user can edit without writing back to the DataSet.
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda2.DataBindings.Clear()

            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
            TxtMoneda2.TextoSQL(TxtMoneda2.Text)

        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            ' An empty rate box after the attempt means no rate exists for today's date.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & _
                    funFecha() & " , por favor ingrese una")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sets two separate precisions. The rate boxes show no decimals when the company's
    ''' DecimalPrincipal setting is off and CANDECIMALESIMPORTE otherwise. The report precision
    ''' follows the display currency's DECIMALES column: "0" gives 0, and any other value, including
    ''' an empty result, gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()

        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
            TxtMoneda2.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
            TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        ' This local shadows the field, so the field is reached through Me.
        Dim canDecimales As String
        canDecimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
        If canDecimales = "0" Then
            Me.canDecimales = 0
        Else
            Me.canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub

    ''' <summary>
    ''' Selects the whole text before focusing so the next keystroke replaces the wrong bound that
    ''' Validaciones rejected.
    ''' </summary>
    Private Sub SeleccionaTexto(ByRef textbox As Windows.Forms.TextBox)
        textbox.SelectionStart = 0
        textbox.SelectionLength = Len(textbox.Text)
        textbox.Focus()
    End Sub

    ''' <summary>
    ''' Styling runs before limpiar and texto, and Configuraciones applies the saved window state
    ''' and colours afterwards. MonedaPredeterminada runs a second time after limpiar's call,
    ''' reloading the default currency and rate. Both branch bounds are then set to the session
    ''' branch SucCodigo, so by default the report covers only the current branch.
    ''' </summary>
    Private Sub RangoDocumentosPendientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me) 'Se encarga de aplicar el formato que esta en la tabla parametro
        limpiar()
        texto()
        Configuraciones()
        MonedaPredeterminada()
        TextBox2.Tag = SucCodigo
        TextBox1.Tag = SucCodigo
        ' With both bounds equal, ArmarCondicion produces a BETWEEN on a single branch number.
        TextBox2.Text = Principal.funcion.ExecuteScalar("SELECT NUMSUCURSAL FROM SUCURSAL WHERE CODSUCURSAL = " & SucCodigo)
        TextBox1.Text = Principal.funcion.ExecuteScalar("SELECT NUMSUCURSAL FROM SUCURSAL WHERE CODSUCURSAL = " & SucCodigo)
        Label6.Text = Principal.funcion.ExecuteScalar("SELECT DESSUCURSAL FROM SUCURSAL WHERE CODSUCURSAL = " & SucCodigo)
        Label5.Text = Principal.funcion.ExecuteScalar("SELECT DESSUCURSAL FROM SUCURSAL WHERE CODSUCURSAL = " & SucCodigo)
        ' Selecting the pre-filled number lets the user overwrite it by typing.
        TextBox2.SelectAll()
    End Sub

    ''' <summary>
    ''' Validaciones must pass first; ArmarCondicion then fills the condition and date-column fields
    ''' that InformeDocumentosPendientes reads.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            InformeDocumentosPendientes()
        End If
    End Sub

    Private Sub cmdlimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        limpiar()
    End Sub

    ''' <summary>
    ''' Enter (13) moves to the upper branch bound. "*" (42) opens the branch search, and a chosen
    ''' row fills the numeric key into Tag, the number into Text and the name into Label6. Marking
    ''' the event handled keeps the "*" out of the box.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)
        If caracter = 13 Then
            TextBox1.Focus()
        End If

        If caracter = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            ' The search leaves Campo_clave_tablas as "0" when nothing was chosen, so the field
            ' keeps its value.
            If Campo_clave_tablas <> "0" Then
                TextBox2.Tag = Val(Campo_clave_tablas)
                TextBox2.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        ' A NUL character is swallowed; the filtered handlers reach this by setting caracter to 0
        ' for rejected keys.
        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper branch bound: same key handling as TextBox2; Enter moves on to the lower client bound
    ''' and a chosen branch's name goes to Label5.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)
        If caracter = 13 Then
            TextBox3.Focus()
        End If

        If caracter = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox1.Tag = Val(Campo_clave_tablas)
                TextBox1.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower seller bound: Enter moves to the upper seller bound and "*" searches VENDEDOR, filling
    ''' Label52.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)
        If caracter = 13 Then
            TextBox18.Focus()
        End If

        If caracter = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox17.Tag = Val(Campo_clave_tablas)
                TextBox17.Text = Campo_numero_tablas
                Label52.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper seller bound: Enter moves to the agreement-company field and "*" searches VENDEDOR,
    ''' filling Label53.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)
        If caracter = 13 Then
            txtEmpresaConvenio.Focus()
        End If

        If caracter = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox18.Tag = Val(Campo_clave_tablas)
                TextBox18.Text = Campo_numero_tablas
                Label53.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the upper date. "*" shows the date control's own Mensaje text, which Mensaje
    ''' suppresses when it is "0".
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)
        If caracter = 13 Then
            Fecha2.Focus()
        End If

        If caracter = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the lower currency bound, TextBox12.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)
        If caracter = 13 Then
            TextBox12.Focus()
        End If

        If caracter = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Client bounds accept only characters in this whitelist: letters including ñ and accented
    ''' vowels, digits, / &amp; # @, space, backspace, Enter and "*". Any other key, such as "%", is
    ''' turned into 0 and swallowed below.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)

        Dim Validar As Object
        Validar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(Validar, Chr(caracter)) = 0 Then
            caracter = 0
        Else
            If caracter = 13 Then
                TextBox4.Focus()
            End If
        End If

        ' The client search shows surname then first name, with the RUC and NUMCEDULA columns
        ' captioned Ruc and Cédula.
        If caracter = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox3.Tag = Val(Campo_clave_tablas)
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If


        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper client bound: same whitelist and search as TextBox3; Enter moves to the lower
    ''' document-type bound TextBox11 and the name goes to Label8.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)

        Dim Validar As Object
        Validar = "abcdefghijklmnñopqrstuvwxyzABCDEFGHIJKLMNÑOPQRSTUVWXYZáéíóúÁÉÍÓÚ/&#@0123456789" & Chr(8) & Chr(13) & " " & "*"
        If InStr(Validar, Chr(caracter)) = 0 Then
            caracter = 0
        Else
            If caracter = 13 Then
                TextBox11.Focus()
            End If
        End If

        If caracter = 42 Then
            MdBuscador.Buscar_Tabla("CLIENTES", "(RTRIM(APELLIDO)+' '+ RTRIM(NOMBRE))", "CODCLIENTE", "NUMCLIENTE", "Buscar Clientes", "", "", "", "RUC", "Ruc", "NUMCEDULA", "Cédula", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox4.Tag = Val(Campo_clave_tablas)
                TextBox4.Text = Campo_numero_tablas
                Label8.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If


        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Display currency. For "*", caracter is zeroed first so the final check marks the key
    ''' handled. A chosen row stores the raw code string in Tag and looks up number and description
    ''' by code. Decimals and rate are not refreshed here; that happens in TextBox7_Validated when
    ''' focus leaves.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim caracter As Short
        caracter = Asc(e.KeyChar)

        If caracter = 13 Then
            TxtMoneda1.Focus()
        End If

        If caracter = 42 Then

            caracter = 0
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label15.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If

        End If

        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower currency bound; the search fills Tag, number and Label21, though ArmarCondicion
    ''' filters on the Text only.
    ''' </summary>
    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox12.KeyPress

        Dim caracter As Short
        caracter = Asc(e.KeyChar)

        If caracter = 13 Then
            TextBox13.Focus()
        End If

        If caracter = 42 Then

            caracter = 0
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox12.Tag = Campo_clave_tablas
                TextBox12.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If

        End If

        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper currency bound; Enter moves to the display currency TextBox7 and the search fills
    ''' Label23.
    ''' </summary>
    Private Sub TextBox13_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)
        If caracter = 13 Then
            TextBox7.Focus()
        End If

        If caracter = 42 Then

            caracter = 0
            MdBuscador.Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox13.Tag = Campo_clave_tablas
                TextBox13.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
                Label23.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", Campo_clave_tablas, EmpCodigo)
            End If

        End If

        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Only Enter is acted on, moving to the lower seller bound; typed digits are left to the
    ''' control.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)

        If caracter = 13 Then
            TextBox17.Focus()
        End If

        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The KeyDown handlers give Up and Down arrow navigation that mirrors the Enter chain:
    ''' branches, clients, document types, dates, currency bounds, display currency, rate, sellers
    ''' and agreement company.
    ''' </summary>
    Private Sub TextBox17_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox17.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                TextBox18.Focus()
        End Select
    End Sub

    Private Sub TextBox18_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox18.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox17.Focus()
            Case Keys.Down
                txtEmpresaConvenio.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox12.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Up from the first branch field wraps to the upper seller bound rather than to the
    ''' agreement-company field.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox11.Focus()
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox11_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox11.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox11.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub TextBox12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox12.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox13.Focus()
        End Select
    End Sub

    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox12.Focus()
            Case Keys.Down
                TextBox7.Focus()
        End Select
    End Sub

    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                TextBox17.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Empty input clears the description. An unknown number clears the label and shows a message
    ''' but keeps the typed text, which ArmarCondicion still uses as a bound.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo) = False Then
                Label6.Text = ""
                Mensaje("Sucursal no definido")
                Exit Sub
            Else
                Label6.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox2.Text, EmpCodigo)
            End If
        Else
            Label6.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check as TextBox2_Validated for the upper branch bound, writing the name to Label5.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim.Length > 0 Then

            If sentFuncion.Validar_Tabla_cod_string("NUMSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo) = False Then
                Label5.Text = ""
                Mensaje("Sucursal no definido")
                Exit Sub

            Else
                Label5.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "NUMSUCURSAL", TextBox1.Text, EmpCodigo)

            End If
        Else
            Label5.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Checks the seller number exists for the company and shows its description in Label52.
    ''' </summary>
    Private Sub TextBox17_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.Validated

        If TextBox17.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox17.Text, EmpCodigo) = False Then
                Label52.Text = ""
                Mensaje("Vendedor no esta definido")
                Exit Sub
            Else
                Label52.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox17.Text, EmpCodigo)
            End If
        Else
            Label52.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox17_Validated for the upper seller bound and Label53.
    ''' </summary>
    Private Sub TextBox18_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox18.Validated

        If TextBox18.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox18.Text, EmpCodigo) = False Then
                Label53.Text = ""
                Mensaje("Vendedor no esta definido")
                Exit Sub
            Else
                Label53.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox18.Text, EmpCodigo)
            End If
        Else
            Label53.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Each time the date control loses focus, any message it exposes is shown.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub


    ''' <summary>
    ''' The description here is built as first name then surname, the reverse of the search dialog's
    ''' display, so the label's wording depends on how the client was entered.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim.Length > 0 Then

            If sentFuncion.Validar_Tabla_cod_string("NUMCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo) = False Then
                Label7.Text = ""
                Mensaje("Cliente no esta definido")
                Exit Sub
            Else
                Label7.Text = sentFuncion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox3.Text, EmpCodigo)
            End If
        Else
            Label7.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Same check as TextBox3_Validated for the upper client bound and Label8.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMCLIENTE", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo) = False Then
                Label8.Text = ""
                Mensaje("Cliente no esta definido")
                Exit Sub
            Else
                Label8.Text = sentFuncion.Descripcion_Tabla("(RTRIM(NOMBRE)+' '+RTRIM(APELLIDO))", "CLIENTES", "NUMCLIENTE", TextBox4.Text, EmpCodigo)
            End If
        Else
            Label8.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Keeps the display currency always resolved. Empty or unknown input reverts to the company
    ''' default through MonedaPredeterminada. A valid number refreshes code, description, decimals
    ''' and today's rate, and Tag is set before MonedaCotizacion because that call reads the code
    ''' from it.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo) = False Then
                Label15.Text = ""
                Mensaje("Moneda no esta definida")
                TextBox7.Text = ""
                Label15.Text = ""
                MonedaPredeterminada()
                Exit Sub
            Else
                TextBox7.Tag = sentFuncion.Descripcion_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
                Label15.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox7.Text, EmpCodigo)
                DecimalMoneda()
                MonedaCotizacion()
            End If
        Else
            TextBox7.Text = ""
            Label15.Text = ""
            MonedaPredeterminada()
        End If
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Trim.Length > 0 Then
            ' The condition text ends with "CODEMPRESA = " and EmpCodigo is passed alongside it;
            ' the typed number is quote-doubled because it is embedded in a SQL literal.
            If sentFuncion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & SinComillas(TextBox10.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo) = False Then
                Label19.Text = ""
                Mensaje("Comprobante no esta definido")
                Exit Sub
            Else
                Label19.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox10.Text, EmpCodigo)
            End If
        Else
            Label19.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same check for the lower document-type bound, writing to Label24.
    ''' </summary>
    Private Sub TextBox11_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox11.Validated
        If TextBox11.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_NumCodigo("CODCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO = '" & SinComillas(TextBox11.Text.Trim) & "' AND CODEMPRESA = ", EmpCodigo) = False Then
                Label24.Text = ""
                Mensaje("Comprobante no esta definido")
                Exit Sub
            Else
                Label24.Text = sentFuncion.Descripcion_Tabla("DESCOMPROBANTE", "TIPOCOMPROBANTE", "NUMTIPOCOMPRO", TextBox11.Text, EmpCodigo)
            End If
        Else
            Label24.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' After a valid currency bound, MonedaCotizacion refreshes the rate of the display currency in
    ''' TextBox7, not of this bound.
    ''' </summary>
    Private Sub TextBox12_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox12.Validated
        If TextBox12.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo) = False Then
                Label21.Text = ""
                Mensaje("Moneda no esta definida")
                Exit Sub
            Else
                Label21.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox12.Text, EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            Label21.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox12_Validated for the upper currency bound and Label23.
    ''' </summary>
    Private Sub TextBox13_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo) = False Then
                Label23.Text = ""
                Mensaje("Moneda no esta definida")
                Exit Sub
            Else
                Label23.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox13.Text, EmpCodigo)
                MonedaCotizacion()
            End If
        Else
            Label23.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Refills the rate when it is missing. Without a display currency the default is reloaded, and
    ''' that already reloads the rate, so the next call repeats it. With a currency but an empty
    ''' rate only the rate is fetched. Decimals are recomputed in every case.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        If TextBox7.Text.Trim.Length = 0 Then
            MonedaPredeterminada()
            MonedaCotizacion()
        Else
            If TxtMoneda1.Text.Trim.Length = 0 Then
                MonedaCotizacion()
            End If
        End If

        DecimalMoneda()
    End Sub

    ''' <summary>
    ''' Keeps at most one of the two date types checked by unchecking the other item. SelectedIndex
    ''' -1 takes the Else branch and unchecks due date.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        If CheckedListBox1.SelectedIndex = 1 Then
            CheckedListBox1.SetItemChecked(0, False)
        Else
            CheckedListBox1.SetItemChecked(1, False)
        End If
    End Sub

    ''' <summary>
    ''' Returns False on the first range whose lower bound exceeds its upper bound, after a message
    ''' and focusing the field to correct; True when all pass. Branch, client, document-type and
    ''' currency numbers compare as strings character by character, so from "9" to "10" is rejected
    ''' because "9" sorts after "1". Sellers compare numerically when both are numeric.
    ''' </summary>
    Function Validaciones()

        If TextBox2.Text.Trim.Length <> 0 And TextBox1.Text.Trim.Length <> 0 Then
            If TextBox2.Text.Trim > TextBox1.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox1)
                Return False
            End If
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text.Trim > TextBox4.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox4)
                Return False
            End If
        End If
        ' Document types run from TextBox11 (lower) to TextBox10 (upper), the same order
        ' ArmarCondicion uses.
        If TextBox11.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox11.Text.Trim > TextBox10.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox10)
                Return False
            End If
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Both date strings are converted with the current culture's date rules before
            ' comparing.
            If CType(Fecha2.FechaCadena, Date) < CType(Fecha1.FechaCadena, Date) Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        If TextBox12.Text.Trim.Length <> 0 And TextBox13.Text.Trim.Length <> 0 Then
            If TextBox12.Text.Trim > TextBox13.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                SeleccionaTexto(TextBox13)
                Return False
            End If
        End If

        If TextBox17.Text.Trim.Length <> 0 And TextBox18.Text.Trim.Length <> 0 Then
            If IsNumeric(TextBox17.Text) And IsNumeric(TextBox18.Text) Then
                If Val(TextBox17.Text) > Val(TextBox18.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox18.Focus()
                    Return False
                End If
            Else
                If TextBox17.Text > TextBox18.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox18.Focus()
                    Return False
                End If
            End If
        End If
        Return True

    End Function

#Region "Informes"

    ''' <summary>
    ''' Turns each filled pair of bounds into an AND clause: BETWEEN when both are set, &lt;= for
    ''' only an upper bound, &gt;= for only a lower bound, nothing when both are empty. For example,
    ''' lower client "100" with no upper gives " AND CL.NUMCLIENTE &gt;= '100'". Document-type, date
    ''' and currency clauses go into both condiciones1 and condiciones2, and the rest into
    ''' condicionesCliente.
    ''' </summary>
    Sub ArmarCondicion()

        condiciones1 = ""
        condiciones2 = ""
        condicionesCliente = ""

        If TextBox2.Text.Length > 0 And TextBox1.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente + " AND S.NUMSUCURSAL BETWEEN '" & SinComillas(TextBox2.Text) & "' AND '" & SinComillas(TextBox1.Text) & "'"
        End If
        If TextBox2.Text.Trim.Length = 0 And TextBox1.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente + " AND S.NUMSUCURSAL <= '" & SinComillas(TextBox1.Text) & "'"
        End If
        If TextBox2.Text.Trim.Length > 0 And TextBox1.Text.Trim.Length = 0 Then
            condicionesCliente = condicionesCliente + " AND S.NUMSUCURSAL >= '" & SinComillas(TextBox2.Text) & "'"
        End If

        If TextBox3.Text.Length > 0 And TextBox4.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente + " AND CL.NUMCLIENTE BETWEEN '" & SinComillas(TextBox3.Text) & "' AND '" & SinComillas(TextBox4.Text) & "'"
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente + " AND CL.NUMCLIENTE <= '" & SinComillas(TextBox4.Text) & "'"
        End If
        If TextBox3.Text.Trim.Length > 0 And TextBox4.Text.Trim.Length = 0 Then
            condicionesCliente = condicionesCliente + " AND CL.NUMCLIENTE >= '" & SinComillas(TextBox3.Text) & "'"
        End If

        ' The agreement company code from Tag is inserted as an unquoted number; its Tag comes
        ' from the search or from txtEmpresaConvenio_Validated.
        If txtEmpresaConvenio.Text.Length > 0 Then
            condicionesCliente = condicionesCliente + " AND CL.CODEMPRESACONV = " & txtEmpresaConvenio.Tag & " "
        End If

        If TextBox17.Text.Length > 0 And TextBox18.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente + " AND VN.NUMVENDEDOR BETWEEN '" & SinComillas(TextBox17.Text) & "' AND '" & SinComillas(TextBox18.Text) & "'"
        End If
        If TextBox17.Text.Trim.Length = 0 And TextBox18.Text.Trim.Length > 0 Then
            condicionesCliente = condicionesCliente + " AND VN.NUMVENDEDOR <= '" & SinComillas(TextBox18.Text) & "'"
        End If
        If TextBox17.Text.Trim.Length > 0 And TextBox18.Text.Trim.Length = 0 Then
            condicionesCliente = condicionesCliente + " AND VN.NUMVENDEDOR >= '" & SinComillas(TextBox17.Text) & "'"
        End If

        If TextBox11.Text.Length > 0 And TextBox10.Text.Trim.Length > 0 Then
            condiciones1 = condiciones1 + " AND TC.NUMTIPOCOMPRO BETWEEN '" & SinComillas(TextBox11.Text) & "' AND '" & SinComillas(TextBox10.Text) & "'"
            condiciones2 = condiciones2 + " AND TC.NUMTIPOCOMPRO BETWEEN '" & SinComillas(TextBox11.Text) & "' AND '" & SinComillas(TextBox10.Text) & "'"
        End If
        If TextBox11.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length > 0 Then
            condiciones1 = condiciones1 + " AND TC.NUMTIPOCOMPRO <= '" & SinComillas(TextBox10.Text) & "'"
            condiciones2 = condiciones2 + " AND TC.NUMTIPOCOMPRO <= '" & SinComillas(TextBox10.Text) & "'"
        End If
        If TextBox11.Text.Trim.Length > 0 And TextBox10.Text.Trim.Length = 0 Then
            condiciones1 = condiciones1 + " AND TC.NUMTIPOCOMPRO >= '" & SinComillas(TextBox11.Text) & "'"
            condiciones2 = condiciones2 + " AND TC.NUMTIPOCOMPRO >= '" & SinComillas(TextBox11.Text) & "'"
        End If
        ' Index 1 picks due-date columns; index 0 and no selection (-1) pick emission-date
        ' columns. The two column names let the same range apply to each document set's own table.
        If CheckedListBox1.SelectedIndex = 1 Then
            tipofecha = "FECHAVENCIMIENTO"
            tipoFecha1 = "FC.FECHAVCTO"
            tipoFecha2 = "PC.FECVENCIMIENTO"
        Else
            tipofecha = "FECHACOMPROBANTE"
            tipoFecha1 = "V.FECHAVENTA"
            tipoFecha2 = "P.FECHAEMISION"
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The date strings are converted by the database's CAST, so their day/month order is
            ' read under the server's date settings. With emission chosen the clause reads " AND
            ' V.FECHAVENTA BETWEEN CAST('…' AS DATETIME) AND CAST('…' AS DATETIME)".
            condiciones1 = condiciones1 + " AND " & tipoFecha1 & " BETWEEN CAST('" & SinComillas(Fecha1.FechaCadena) & "' AS DATETIME) AND CAST('" & SinComillas(Fecha2.FechaCadena) & "' AS DATETIME)"
            condiciones2 = condiciones2 + " AND " & tipoFecha2 & " BETWEEN CAST('" & SinComillas(Fecha1.FechaCadena) & "' AS DATETIME) AND CAST('" & SinComillas(Fecha2.FechaCadena) & "' AS DATETIME)"
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones1 = condiciones1 + " AND " & tipoFecha1 & " >= CAST('" & SinComillas(Fecha1.FechaCadena) & "' AS DATETIME)"
            condiciones2 = condiciones2 + " AND " & tipoFecha2 & " >= CAST('" & SinComillas(Fecha1.FechaCadena) & "' AS DATETIME)"
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones1 = condiciones1 + " AND " & tipoFecha1 & " <= CAST('" & SinComillas(Fecha2.FechaCadena) & "' AS DATETIME)"
            condiciones2 = condiciones2 + " AND " & tipoFecha2 & " <= CAST('" & SinComillas(Fecha2.FechaCadena) & "' AS DATETIME)"
        End If

        ' The currency bounds filter documents by their own currency, separate from the display
        ' currency passed to the report.
        If TextBox12.Text.Length > 0 And TextBox13.Text.Trim.Length > 0 Then
            condiciones1 = condiciones1 + " AND M.NUMMONEDA BETWEEN '" & SinComillas(TextBox12.Text) & "' AND '" & SinComillas(TextBox13.Text) & "'"
            condiciones2 = condiciones2 + " AND M.NUMMONEDA BETWEEN '" & SinComillas(TextBox12.Text) & "' AND '" & SinComillas(TextBox13.Text) & "'"
        End If
        If TextBox12.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length > 0 Then
            condiciones1 = condiciones1 + " AND M.NUMMONEDA <= '" & SinComillas(TextBox13.Text) & "'"
            condiciones2 = condiciones2 + " AND M.NUMMONEDA <= '" & SinComillas(TextBox13.Text) & "'"
        End If
        If TextBox12.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length = 0 Then
            condiciones1 = condiciones1 + " AND M.NUMMONEDA >= '" & SinComillas(TextBox12.Text) & "'"
            condiciones2 = condiciones2 + " AND M.NUMMONEDA >= '" & SinComillas(TextBox12.Text) & "'"
        End If
    End Sub


    ''' <summary>
    ''' Builds and shows the report. It ensures a display rate exists, locates DsBalance.xsd next to
    ''' the application, turns the three check boxes into 0/1 flags and passes the criteria,
    ''' captions and conditions to InfDocumentosPendientes. The result becomes the report's data
    ''' source in a maximized viewer.
    ''' </summary>
    Sub InformeDocumentosPendientes()

        Dim rptDocumento As Reportes.infDocumentosPendientes

        Dim Sist As New Funcion.Sistema
        Dim veCra As New VerInformes
        Dim unaHoja As Integer
        Dim titulodir As Byte
        Dim resumen As Byte
        ' A zero base rate or empty rate box reloads the default currency, replacing whatever
        ' display currency the user picked.
        If TxtMoneda1.TxtMonedaBase = 0 Or TxtMoneda1.Text = "" Then MonedaPredeterminada()
        Dim path As String
        path = Sist.AppPath(False)
        Try
            Dim CarpPadre As String
            ' When the application path ends in "bin", that folder and its separator are removed,
            ' so "…\Proyecto\bin" becomes "…\Proyecto". A path shorter than three characters
            ' throws here, and the Finally block does not stop it.
            CarpPadre = path.Substring(path.Length - 3, 3)
            If CarpPadre = "bin" Then path = path.Substring(0, path.Length - 4)
        Finally
        End Try

        ' Each option is passed as a Byte or Integer flag: 1 when checked, 0 otherwise.
        If FlatCheckBox1.Checked = False Then
            unaHoja = 0
        Else
            unaHoja = 1
        End If

        If FlatCheckBox2.Checked = False Then
            titulodir = 0
        Else
            titulodir = 1
        End If

        If FlatCheckBox3.Checked = False Then
            resumen = 0
        Else
            resumen = 1
        End If
        ' A new report instance per click, so each viewer window holds its own data.
        rptDocumento = New Reportes.infDocumentosPendientes
        path = path & "\DsBalance.xsd"

        veCra = New VerInformes

        veCra.MyCrystalReportViewer1.DisplayGroupTree = veCra.MyCrystalReportViewer1.DisplayGroupTree

        ' Raw bounds go along with their description labels so the report can print the criteria.
        ' The default currency's code and rate are passed beside the display currency's, and the
        ' conditions and date columns are the values ArmarCondicion just built.
        rptDocumento.SetDataSource(SentInformes.InfDocumentosPendientes(path, _
                    EmpCodigo, _
                    EmpDescripcion, _
                    lblEmpresaConvenio.Text, _
                    TextBox3.Text.Trim, _
                    TextBox4.Text.Trim, _
                    TextBox11.Text.Trim, _
                    TextBox10.Text.Trim, _
                    Fecha1.FechaCadena, _
                    Fecha2.FechaCadena, _
                    TextBox12.Text.Trim, _
                    TextBox13.Text.Trim, _
                    Label7.Text.Trim, _
                    Label8.Text.Trim, _
                    TextBox17.Text, _
                    TextBox18.Text, _
                    Label52.Text, _
                    Label53.Text, _
                    Label24.Text.Trim, _
                    Label19.Text.Trim, _
                    Label21.Text.Trim, _
                    Label23.Text.Trim, _
                    TextBox7.Tag, _
                    codMonedaLimiteCredito, _
                    TextBox7.Text.Trim, _
                    Label15.Text.Trim, _
                    TxtMoneda1.TxtMonedaBase, _
                    cotizacionLimiteCredito, _
                    canDecimales, _
                    condiciones1, _
                    condiciones2, _
                    condicionesCliente, _
                    Label6.Text, _
                    Label5.Text, _
                    tipofecha, _
                    tipoFecha1, _
                    tipoFecha2, _
                    unaHoja, _
                    TextBox7.Text, _
                    titulodir, _
                    resumen))


        ' The viewer is shown modeless, so several reports can be open at once.
        veCra.MyCrystalReportViewer1.ReportSource = rptDocumento
        veCra.WindowState = FormWindowState.Maximized
        veCra.Show()
    End Sub

#End Region

    ''' <summary>
    ''' Upper document-type bound: Enter moves to the lower date and "*" searches TIPOCOMPROBANTE,
    ''' filling Label19.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)

        If caracter = 13 Then
            Fecha1.Focus()
        End If

        If caracter = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox10.Tag = Val(Campo_clave_tablas)
                TextBox10.Text = Campo_numero_tablas
                Label19.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower document-type bound: Enter moves to the upper bound TextBox10 and a chosen type's
    ''' description goes to Label24.
    ''' </summary>
    Private Sub TextBox11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox11.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)

        If caracter = 13 Then
            TextBox10.Focus()
        End If

        If caracter = 42 Then
            MdBuscador.Buscar_Tabla("TIPOCOMPROBANTE", "DESCOMPROBANTE", "CODCOMPROBANTE", "NUMTIPOCOMPRO", "Buscar Tipo de Comprobante", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> "0" Then
                TextBox11.Tag = Val(Campo_clave_tablas)
                TextBox11.Text = Campo_numero_tablas
                Label24.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    Private Sub txtEmpresaConvenio_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmpresaConvenio.TextChanged

    End Sub

    ''' <summary>
    ''' Last field before the button: Enter moves focus to cmdMostrar. The search stores the numeric
    ''' CODEMPRESACONV in Tag, which ArmarCondicion inserts unquoted into the client conditions.
    ''' </summary>
    Private Sub txtEmpresaConvenio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmpresaConvenio.KeyPress
        Dim caracter As Short
        caracter = Asc(e.KeyChar)
        If caracter = 13 Then
            cmdMostrar.Focus()
        End If

        If caracter = 42 Then
            MdBuscador.Buscar_Tabla("EMPRESACONVENIO", "DESEMPRESACONV", "CODEMPRESACONV", "NUMEMPRESACONV", "Buscar Empresa - Convenio", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                txtEmpresaConvenio.Tag = Val(Campo_clave_tablas)
                txtEmpresaConvenio.Text = Campo_numero_tablas
                lblEmpresaConvenio.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If

        If caracter = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox18_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox18.TextChanged

    End Sub

    ''' <summary>
    ''' Up returns to the upper seller bound; Down goes to the show button.
    ''' </summary>
    Private Sub txtEmpresaConvenio_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmpresaConvenio.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox18.Focus()
            Case Keys.Down
                cmdMostrar.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' An unknown number clears text, label and Tag, so ArmarCondicion adds no agreement filter. A
    ''' valid number sets Tag from the CODEMPRESACONV lookup for the filter and the label for the
    ''' report caption.
    ''' </summary>
    Private Sub txtEmpresaConvenio_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmpresaConvenio.Validated
        If txtEmpresaConvenio.Text.Trim.Length > 0 Then
            If sentFuncion.Validar_Tabla_cod_string("NUMEMPRESACONV", "EMPRESACONVENIO", "NUMEMPRESACONV", txtEmpresaConvenio.Text, EmpCodigo) = False Then
                lblEmpresaConvenio.Text = ""
                Mensaje("Empresa no esta definida")
                txtEmpresaConvenio.Text = ""
                txtEmpresaConvenio.Tag = Nothing
                Exit Sub
            Else
                lblEmpresaConvenio.Text = sentFuncion.Descripcion_Tabla("DESEMPRESACONV", "EMPRESACONVENIO", "NUMEMPRESACONV", txtEmpresaConvenio.Text, EmpCodigo)
                txtEmpresaConvenio.Tag = sentFuncion.Descripcion_Tabla("CODEMPRESACONV", "EMPRESACONVENIO", "NUMEMPRESACONV", txtEmpresaConvenio.Text, EmpCodigo)
            End If
        Else
            lblEmpresaConvenio.Text = ""

        End If
    End Sub

    Private Sub txtEmpresaConvenio_RightToLeftChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmpresaConvenio.RightToLeftChanged

    End Sub
End Class
End Namespace

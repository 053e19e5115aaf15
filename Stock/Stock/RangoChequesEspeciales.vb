' Collects the filters for a cash-box report: a date range, a range of box numbers, and a currency
' with its exchange rate. It then validates them and turns them into two SQL filter fragments. On
' load, AsignarEventos styles the direct child controls and hooks Escape, Limpiar resets the
' fields and loads the default currency with its decimals and rate, and Configuraciones restores
' the window state and gradient colours from an XML file beside the assembly. Closing writes those
' settings back to the same file. The show button runs Validaciones, then ArmarCondicion, then
' infRangoPlanillaCaja, in that order. Because of Option Compare Text, every string comparison
' here is case-insensitive and textual, including the box-number range check.
Option Compare Text
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports Funcion.Funcion
Imports SentInformes.Informes
Namespace stock
Partial Public Class RangoChequesEspeciales
    Inherits System.Windows.Forms.Form
    Private SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Colour names of the two gradient corners. They are set only by ColorChanged, and the closing
    ''' handler writes them to the XML file.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' SQL fragments rebuilt by ArmarCondicion on each show click. Each begins with "AND", so it is
    ''' meant to be appended to an existing WHERE clause.
    ''' </summary>
    Dim condicionesIngreso As String = ""
    Dim condicionesEgreso As String = ""
    Dim tipoFecha As String
    ''' <summary>
    ''' Number of decimals for the selected currency. DecimalMoneda sets it from the currency's
    ''' DECIMALES column.
    ''' </summary>
    Dim canDecimales As Integer
#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region
    ''' <summary>
    ''' Repaints the gradient with the new colours and stores their names, so Color.FromName can
    ''' rebuild them when Configuraciones next reads the file.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' Paint errors are swallowed, and the brush is disposed in Finally whether or not filling
    ''' succeeded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim fillBrush As System.Drawing.Brush

        Try
            fillBrush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, _
                Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(fillBrush, Me.ClientRectangle)
        Catch
        Finally
            If Not (fillBrush Is Nothing) Then
                fillBrush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A gradient depends on the client rectangle, so any resize forces a full repaint to stretch
    ''' it over the new size.
    ''' </summary>
    Private Sub RangoPlanillaRecaudacionCaja_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Reads configuration/Usuario in the XML file and applies three "add" entries matched by their
    ''' key attribute. A value of "1" for RangoPlanillaCaja maximises the form; any other value
    ''' restores it to normal. The two colour keys set the gradient corners by colour name. Entries
    ''' with other keys are ignored. A missing file or node makes Load or the loop throw.
    ''' </summary>
    Sub Configuraciones()
        '************************ Archivo de Configuracion *************************
        Dim Ensamblados As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim aPath As String = Ensamblados.Location
        Dim Ruta As String = aPath
        Ruta = System.IO.Path.GetDirectoryName(aPath)
        Dim fi As System.IO.FileInfo = New System.IO.FileInfo(Ruta & "\ElriVo.xml")
        'cargamos el documento
        Dim doc As New System.Xml.XmlDocument
        doc.Load(fi.FullName)
        Dim NodoPadre As System.Xml.XmlNode
        NodoPadre = doc("configuration")("Usuario")
        For Each nod As System.Xml.XmlNode In NodoPadre
            If nod.Name = "add" Then
                If nod.Attributes.GetNamedItem("key").Value = "RangoPlanillaCaja" Then
                    If nod.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If nod.Attributes.GetNamedItem("key").Value = "RangoPlanillaCajaColor1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If nod.Attributes.GetNamedItem("key").Value = "RangoPlanillaCajaColor2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(nod.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Order matters. The controls are styled and hooked first. Limpiar then fills the fields and
    ''' loads the default currency, and only after that are the saved window state and colours
    ''' applied.
    ''' </summary>
    Private Sub RangoPlanillaRecaudacionCaja_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones. It rewrites the value attribute of the three matching "add" entries
    ''' from the current window state and Color1/Color2, then saves the file in place. Entries that
    ''' do not already exist are not created, so a missing key is never persisted.
    ''' </summary>
    Private Sub RangoPlanillaRecaudacionCaja_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Ensamblados As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim aPath As String = Ensamblados.Location
        Dim Ruta As String = aPath
        Ruta = System.IO.Path.GetDirectoryName(aPath)
        Dim fi As System.IO.FileInfo = New System.IO.FileInfo(Ruta & "\ElriVo.xml")

        'cargamos el documento
        Dim doc As New System.Xml.XmlDocument
        doc.Load(fi.FullName)
        Dim NodoPadre As System.Xml.XmlNode
        NodoPadre = doc("configuration")("Usuario")
        For Each nod As System.Xml.XmlNode In NodoPadre
            If nod.Name = "add" Then
                If nod.Attributes.GetNamedItem("key").Value = "RangoPlanillaCaja" Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        nod.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        nod.Attributes.GetNamedItem("value").Value = "0"

                    End If
                End If
                If nod.Attributes.GetNamedItem("key").Value = "RangoPlanillaCajaColor1" Then
                    nod.Attributes.GetNamedItem("value").Value = Color1
                End If
                If nod.Attributes.GetNamedItem("key").Value = "RangoPlanillaCajaColor2" Then
                    nod.Attributes.GetNamedItem("value").Value = Color2

                End If
            End If

        Next
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Walks only the form's direct child controls, not controls nested inside containers. Each one
    ''' gets the Escape handler. Styling is chosen by the runtime type name, so a subclass with a
    ''' different name gets no font or colour. Each font size is the shared base size plus 0.25
    ''' points, and each colour is split into red, green and blue by sentFuncion.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim TamanoFuente1 As Single = TAMANO1 + 0.25
        Dim TamanoFuente2 As Single = TAMANO2 + 0.25
        Dim TamanoFuente3 As Single = TAMANO3 + 0.25
        Dim TamanoFuente4 As Single = TAMANO4 + 0.25
        For Each dentro As Control In elControl.Controls
            AddHandler dentro.KeyPress, AddressOf Salir
            ' Input controls use size 1 and colour 1.
            If dentro.GetType.Name = "TextBox" Or dentro.GetType.Name = "RadioButton" Or dentro.GetType.Name = "TxtConta" Or dentro.GetType.Name = "FlatComboBox" Or dentro.GetType.Name = "CheckedListBox" Or dentro.GetType.Name = "TxtMoneda" Then
                dentro.Font = New Font("Microsoft Sans Serif", TamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue)
                dentro.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR1), sentFuncion.ColorGreen(CONCOLOR1), sentFuncion.ColorBlue(CONCOLOR1))
            End If
            ' Labels and group boxes use size 2 and colour 2.
            If dentro.GetType.Name = "Label" Or dentro.GetType.Name = "GroupBox" Then
                dentro.Font = New Font("Microsoft Sans Serif", TamanoFuente2, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue)
                dentro.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR2), sentFuncion.ColorGreen(CONCOLOR2), sentFuncion.ColorBlue(CONCOLOR2))
            End If
            ' Check boxes share the input font size but take colour 4.
            If dentro.GetType.Name = "CheckBox" Then
                dentro.Font = New Font("Microsoft Sans Serif", TamanoFuente1, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue)
                dentro.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR4), sentFuncion.ColorGreen(CONCOLOR4), sentFuncion.ColorBlue(CONCOLOR4))
            End If
            ' Buttons use size 3 and colour 3.
            If dentro.GetType.Name = "Button" Then
                dentro.Font = New Font("Microsoft Sans Serif", TamanoFuente3, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue)
                dentro.ForeColor = Color.FromArgb(sentFuncion.ColorRed(CONCOLOR3), sentFuncion.ColorGreen(CONCOLOR3), sentFuncion.ColorBlue(CONCOLOR3))
            End If

        Next
    End Sub
    ''' <summary>
    ''' Code 27 is Escape. Since AsignarEventos attaches this to every direct child, Escape in any
    ''' of them closes the form, which also triggers the closing handler that saves the settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Every warning in this form goes through here. It sets WinPopup2's title, text and auto-show,
    ''' auto-hide and fade settings rather than opening a modal box.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        WinPopup2.WinPopupTitulo = "ElriVo"
        WinPopup2.WinPopupMensaje = mensaje_desplegar
        WinPopup2.WinPopupAutoHide = True
        WinPopup2.WinPopupGosthSpeed = 25
        WinPopup2.WinPopupAutoShow = True
        WinPopup2.WinPopupGosth = True
    End Sub

    ''' <summary>
    ''' Captions and tooltips are assigned at run time, overriding whatever the designer set.
    ''' </summary>
    Private Sub Texto()
        Label1.Text = "Desde Fecha"
        Label2.Text = "Hasta Fecha"
        Label3.Text = "Desde Caja"
        Label4.Text = "Hasta Caja"
        label5.Text = "Moneda"
        Label6.Text = "Cotización"
        ToolTip1.SetToolTip(cmdMostrar, "Muestra el Informe")
        ToolTip1.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Both dates default to today and the box range is left open. MonedaPredeterminada then
    ''' reloads the default currency, which in turn refreshes the decimals and the rate.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = funFecha()
        TextBox2.Text = funFecha()
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        Label7.Text = ""
        TxtMoneda1.Text = ""
        MonedaPredeterminada()
    End Sub
    ''' <summary>
    ''' Binds the currency fields to the first row of the default-currency query. Label7 shows the
    ''' description, TextBox5 shows the number, and TextBox5's Tag holds the internal code. Decimals
    ''' are configured before the rate is loaded. Any exception is swallowed, and the Finally block
    ''' warns if no currency number ended up in TextBox5.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim dsMoneda As New DataSet
            dsMoneda = sentFuncion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD")
            TextBox5.DataBindings.Clear()
            Label7.DataBindings.Clear()
            Label7.DataBindings.Add(New Binding("Text", dsMoneda, "Table.DESMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Text", dsMoneda, "Table.NUMMONEDA"))
            TextBox5.DataBindings.Add(New Binding("Tag", dsMoneda, "Table.CODMONEDA"))
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox5.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the rate for the currency code in TextBox5.Tag on the Hasta date. It binds
    ''' TxtMoneda1 to Cotizacion1Compra and clears the binding right away, leaving the value as a
    ''' one-off copy. That text is then passed to TxtMoneda1.TextoSQL. An empty result produces a
    ''' warning naming the date.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dtsBuscarPrecio As New DataSet
            dtsBuscarPrecio = sentFuncion.Moneda_Cotizacion(EmpCodigo, TextBox5.Tag, TextBox2.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dtsBuscarPrecio, "Table.Cotizacion1Compra"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch Ex As Exception
            MsgBox(Ex.ToString)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox2.Text + " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets two separate decimal counts. TxtMoneda1's count comes from the company-wide
    ''' DecimalPrincipal flag. canDecimales comes from the selected currency: DECIMALES equal to "0"
    ''' gives 0, and anything else gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "NUMMONEDA", TextBox5.Text, EmpCodigo, True) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub
    ''' <summary>
    ''' Builds today's date as zero-padded day, month and four-digit year joined by "/". The fourth
    ''' day of the seventh month gives "04/07/" plus the year.
    ''' </summary>
    Private Function funFecha() As String
        funFecha = Format(Now, "dd")
        funFecha += "/" + Format(Now, "MM")
        funFecha += "/" + Format(Now, "yyyy")
    End Function

    ''' <summary>
    ''' Accepts only digits, "/", Backspace, Enter, space and "*". Any other key sets KeyAscii to 0
    ''' and is suppressed at the end. Before a digit is inserted at text length 2 or 5, a "/" is
    ''' appended. Typing 1, 2, 3, 4, 5 yields "12/34/5". Enter moves focus to the Hasta date, and
    ''' "*" replaces the text with today's date.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As Object
        cadena = "0123456789/" & vbBack & vbCr & " *"

        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 Then
                If TextBox1.Text.Length = 2 Or TextBox1.Text.Length = 5 Then
                    TextBox1.AppendText("/")
                End If
            End If

            If KeyAscii = 13 Then
                TextBox2.Focus()
            End If
            If KeyAscii = 42 Then
                TextBox1.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Desde")
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filtering and automatic "/" insertion as the Desde date. Enter moves on to the first
    ''' box field, and "*" loads today's date as Hasta.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim cadena As Object
        cadena = "0123456789/" & vbBack & vbCr & " *"

        If InStr(cadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii >= 48 And KeyAscii <= 57 Then
                If TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5 Then
                    TextBox2.AppendText("/")
                End If
            End If

            If KeyAscii = 13 Then
                TextBox3.Focus()
            End If
            If KeyAscii = 42 Then
                TextBox2.Text = funFecha()
                Mensaje("Fecha de hoy cargada como fecha Hasta")
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Allowed characters come from the shared StringCadena. Enter moves to the Hasta box field.
    ''' "*" sets the shared search variables and opens BuscarCodigo over the CAJA and COBRADOR
    ''' tables. On OK, Tag keeps the chosen NUMCAJA code and Text shows that box's NUMEROCAJA, which
    ''' is what ArmarCondicion filters on.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
            If KeyAscii = 42 Then
                ' The search variables must be assigned before ShowDialog, because the dialog
                ' reads them when it opens.
                Dim Frm As New BuscarCodigo
                CodigoBus = "C.NUMCAJA"
                DescripcionBus = "RTRIM(V.DESCOBRADOR)"
                NumCodigoBus = "RTRIM(C.NUMEROCAJA)"
                NombretablaBus = "CAJA C, COBRADOR V"
                Frm.sentencia_where = "C.CODCOBRADOR = V.CODCOBRADOR AND C.CODEMPRESA = "
                Frm.Text = "Moneda"
                Frm.ShowDialog()
                If Frm.DialogResult = DialogResult.OK Then
                    Dim Buscar As parametros
                    Buscar = Frm.ResultadoBusqueda
                    TextBox3.Tag = Buscar.CodBuscar
                    TextBox3.Text = sentFuncion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", TextBox3.Tag, EmpCodigo, True)
                End If
                Frm.Dispose()
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same lookup as the Desde box field, feeding the Hasta box field. Enter moves on to the
    ''' currency field.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox5.Focus()
            End If
            If KeyAscii = 42 Then
                Dim Frm As New BuscarCodigo
                CodigoBus = "C.NUMCAJA"
                DescripcionBus = "RTRIM(V.DESCOBRADOR)"
                NumCodigoBus = "RTRIM(C.NUMEROCAJA)"
                NombretablaBus = "CAJA C, COBRADOR V"
                Frm.sentencia_where = "C.CODCOBRADOR = V.CODCOBRADOR AND C.CODEMPRESA = "
                Frm.Text = "Moneda"
                Frm.ShowDialog()
                If Frm.DialogResult = DialogResult.OK Then
                    Dim Buscar As parametros
                    Buscar = Frm.ResultadoBusqueda
                    TextBox4.Tag = Buscar.CodBuscar
                    TextBox4.Text = sentFuncion.Descripcion_Tabla("NUMEROCAJA", "CAJA", "NUMCAJA", TextBox4.Tag, EmpCodigo, True)
                End If
                Frm.Dispose()
                e.Handled = True
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Performs no character filtering. Enter moves to the rate field. "*" opens the MONEDA lookup
    ''' and fills the number and description from the chosen code. Decimals and rate are not
    ''' refreshed here; that happens when TextBox5's Validated event fires on leaving the field.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Dim Frm As New BuscarCodigo

            Dim Funcion As New Funcion.Funcion
            CodigoBus = "CODMONEDA"
            NumCodigoBus = "NUMMONEDA"
            DescripcionBus = "DESMONEDA"
            NombretablaBus = "MONEDA"
            Frm.Text = "Moneda"
            Frm.ShowDialog()
            If Frm.DialogResult = DialogResult.OK Then
                Dim Buscar As parametros
                Buscar = Frm.ResultadoBusqueda
                TextBox5.Tag = Buscar.CodBuscar
                TextBox5.Text = sentFuncion.Descripcion_Tabla("NUMMONEDA", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo, True)
                Label7.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "CODMONEDA", TextBox5.Tag, EmpCodigo, True)
            End If
            Frm.Dispose()
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Only Enter is handled: it moves focus to the show button. Other keys pass through unchanged.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    '----------keydown
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' The Up and Down arrows move through the six fields in a ring. Up from the Desde date
        ' wraps to the rate field, and Down from the rate field wraps back to Desde.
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
                TextBox5.Focus()
        End Select
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Fires after focus leaves the field. Empty text is allowed. Text that IsDate rejects is
    ''' cleared and focus is pulled back.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        If TextBox1.Text.Trim <> "" Then
            If Not IsDate(TextBox1.Text) Then
                Mensaje("La fecha está mal escrita")
                TextBox1.Text = ""
                TextBox1.Focus()
            End If
        End If
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Trim <> "" Then
            If Not IsDate(TextBox2.Text) Then
                Mensaje("La fecha está mal escrita")
                TextBox2.Text = ""
                TextBox2.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the NUMCAJA code found for the typed box number in Tag. A Tag of 0 means no box
    ''' matched, and the user is warned but not blocked.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        If TextBox3.Text.Trim = "" Then
            Exit Sub
        Else
            TextBox3.Tag = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", TextBox3.Text, EmpCodigo, True)
            If TextBox3.Tag = 0 Then
                Mensaje("Numero de Caja no definida")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same check as the Desde box field, applied to the Hasta box number.
    ''' </summary>
    Private Sub TextBox4_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If TextBox4.Text.Trim = "" Then
            Exit Sub
        Else
            TextBox4.Tag = sentFuncion.Validar_Tabla("NUMCAJA", "CAJA", "NUMEROCAJA", TextBox4.Text, EmpCodigo, True)
            If TextBox4.Tag = 0 Then
                Mensaje("Numero de Caja no definida")
            End If
        End If
    End Sub
    ''' <summary>
    ''' An empty currency field falls back to the default currency. Otherwise the code and
    ''' description are looked up from the typed number, and the decimals and the rate are
    ''' recalculated, because both depend on the currency.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        If TextBox5.Text.Trim = "" Then
            MonedaPredeterminada()
        Else
            TextBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "NUMMONEDA", TextBox5.Text, EmpCodigo, True)
            Label7.Text = sentFuncion.Descripcion_Tabla("DESMONEDA", "MONEDA", "NUMMONEDA", TextBox5.Text, EmpCodigo, True)
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' ArmarCondicion resets and rebuilds both filter fields before infRangoPlanillaCaja runs. This
    ''' way no filter from an earlier click carries over, and nothing is built when validation
    ''' fails.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion()
            infRangoPlanillaCaja()
        End If
    End Sub

    ''' <summary>
    ''' Returns False on the first failed rule, after showing a message and focusing the field
    ''' concerned. The Hasta date is mandatory. Each filled date is round-tripped through CDate,
    ''' which rewrites it in the system's date format. Desde may not be later than Hasta.
    ''' </summary>
    Private Function Validaciones() As Boolean
        If TextBox2.Text = "" Then
            Mensaje("Ingrese una fecha")
            TextBox2.Focus()
            Return False
        End If
        If TextBox1.Text.Trim.Length <> 0 Or TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text.Trim.Length <> 0 Then
                Try
                    TextBox1.Text = CDate(TextBox1.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Desde esta mal escrita")
                    TextBox1.Text = ""
                    TextBox1.Focus()
                    Return False
                Finally
                End Try
            End If
            If TextBox2.Text.Trim.Length <> 0 Then
                Try
                    TextBox2.Text = CDate(TextBox2.Text)
                Catch ex As Exception
                    Mensaje("La Fecha Hasta esta mal escrita")
                    TextBox2.Text = ""
                    TextBox2.Focus()
                    Return False
                End Try
            End If
        End If
        If IsDate(TextBox1.Text.Trim) And IsDate(TextBox2.Text.Trim) Then
            If CDate(TextBox2.Text) < CDate(TextBox1.Text) Then
                Mensaje("La fecha desde debe ser Menor")
                TextBox1.Focus()
                Return False
            End If
        End If
        ' Box numbers are compared as text, case-insensitively. A range from "9" to "10" is
        ' rejected because "10" sorts before "9".
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text.Trim > TextBox4.Text.Trim Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Fills both fragments with the same date and box limits. Income rows are filtered on
    ''' I.FECINGRESO and outgoing rows on E.FECHAMOVIMIENTO. Dates are cast from the text as typed.
    ''' Box numbers have each single quote doubled, so "7'A" becomes '7''A'. A range from "A1" to
    ''' "B2" adds "AND C.NUMEROCAJA &gt;= 'A1' AND C.NUMEROCAJA &lt;= 'B2'" to both fragments.
    ''' </summary>
    Public Sub ArmarCondicion()
        condicionesIngreso = ""
        condicionesEgreso = ""
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionesIngreso += "AND I.FECINGRESO BETWEEN CAST('" + TextBox1.Text.Trim + "' AS DATETIME) AND CAST('" + TextBox2.Text.Trim + "' AS DATETIME) "
            condicionesEgreso += "AND E.FECHAMOVIMIENTO BETWEEN CAST('" + TextBox1.Text.Trim + "' AS DATETIME) AND CAST('" + TextBox2.Text.Trim + "' AS DATETIME) "
        End If
        ' When reached through the show button, Hasta is never empty, so this Desde-only branch
        ' applies only if another caller uses this public method.
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicionesIngreso += "AND I.FECINGRESO >= CAST('" + TextBox1.Text.Trim + "' AS DATETIME) "
            condicionesEgreso += "AND E.FECHAMOVIMIENTO >= CAST('" + TextBox1.Text.Trim + "' AS DATETIME) "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionesIngreso += "AND I.FECINGRESO <= CAST('" + TextBox2.Text.Trim + "' AS DATETIME) "
            condicionesEgreso += "AND E.FECHAMOVIMIENTO <= CAST('" + TextBox2.Text.Trim + "' AS DATETIME) "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            condicionesIngreso += "AND C.NUMEROCAJA >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' AND C.NUMEROCAJA <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
            condicionesEgreso += "AND C.NUMEROCAJA >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' AND C.NUMEROCAJA <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
        End If
        ' Only one of these three box branches can apply, because their empty and non-empty tests
        ' exclude each other. With both box fields empty, no box filter is added.
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            condicionesIngreso += "AND C.NUMEROCAJA >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' "
            condicionesEgreso += "AND C.NUMEROCAJA >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            condicionesIngreso += "AND C.NUMEROCAJA <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
            condicionesEgreso += "AND C.NUMEROCAJA <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
        End If
    End Sub

    ''' <summary>
    ''' Empty handlers: date text is handled in KeyPress and Validated instead.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub
End Class
End Namespace

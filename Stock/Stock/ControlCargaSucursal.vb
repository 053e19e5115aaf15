' Collects report criteria for the infControlCargaSucursal report and opens it: from/to ranges
' over SUCURSAL, PROVEEDOR, DONACION, PRODUCTOS and VENDEDOR, two dates, a MONEDA code and its
' rate. _Load runs Limpiar to reset the fields and fetch the default currency, its decimals and
' its rate, then texto sets the captions, then Configuraciones applies the window state and
' gradient colours from ElriVo.xml; _Closing writes those settings back. Every code box filters
' keys through StringCadena, moves on with Enter or the arrow keys, and opens a lookup with '*'.
' Mostrar runs Validaciones, then ArmarCondicion, which fills condicionesresumen, then
' ControlCargaDonacion, which reads that text together with canDecimales from DecimalMoneda.
Imports System.ComponentModel
Imports System.Xml
Imports System.IO
Imports System.Reflection
Namespace Stock
Partial Public Class ControlCargaSucursal

    ''' <summary>
    ''' Rebuilt by ArmarCondicion on every Mostrar click and always equal to condicionesresumen;
    ''' nothing shown here reads it afterwards.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Filter text passed to informe.infControlCargaSucursal. Each clause begins with AND, so the
    ''' text can only be appended after an existing condition in the receiving query.
    ''' </summary>
    Dim condicionesresumen As String = ""
    ''' <summary>
    ''' Decimal places for report amounts: 0 when the currency's DECIMALES column is "0", otherwise
    ''' CANDECIMALESIMPORTE. DecimalMoneda sets it, and it stays at 0 until that first runs.
    ''' </summary>
    Dim canDecimales As Integer
    'color 
    Dim Color1 As String
    ''' <summary>
    ''' Color1 and Color2 hold the colour names last stored by ColorChanged; _Closing writes them to
    ''' the Name &amp; "Color1" and Name &amp; "Color2" keys.
    ''' </summary>
    Dim Color2 As String


    ''' <summary>
    ''' Stores Color.Name, the form that Configuraciones reads back through AColor. Refresh
    ''' repaints the gradient with the new colour.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        ' The repaint reads TopLeftColor and BottomRightColor directly, so it does not depend on
        ' Color1 and Color2 being updated first.
        Refresh()
        'guardando los colores en variables 
        Color1 = TopLeftColor.Color.Name.ToString 'UTILIZAR PARA ALMACENAR EL COLOR
        Color2 = BottomRightColor.Color.Name.ToString 'UTILIZAR PARA ALMACENAR EL COLOR

    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient running from TopLeftColor at the
    ''' top-left to BottomRightColor at the bottom-right, in place of the plain background colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As Brush
        Try
            ' An empty ClientRectangle, as when the form is minimised, makes the
            ' LinearGradientBrush constructor throw. The empty Catch then leaves the background
            ' unpainted instead of raising.
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle) ' Fill the client area of the form 
        Catch
        Finally
            ' The brush wraps a GDI+ object, so it is disposed on every paint, whether or not the
            ' fill succeeded.
            If (Not (brush Is Nothing)) Then brush.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full repaint on every resize so the gradient is recomputed for the new
    ''' ClientRectangle. Without it, a resize may repaint only newly exposed strips, leaving a
    ''' gradient sized for the old rectangle.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Each "add" node under
    ''' configuration/Usuario must carry both key and value attributes. Key equal to the form Name
    ''' gives "1" for maximized and anything else for normal; Name &amp; "Color1" and Name &amp;
    ''' "Color2" hold colour names for AColor. A missing file or section throws out of
    ''' _Load.
    ''' </summary>
    Private Sub Configuraciones()
        ' Get the path and filename of the executing application 
        Dim strFile As [String] = [Assembly].GetExecutingAssembly().Location
        ' Get a File object representing the settings file in the application folder 
        Dim f As FileInfo = New System.IO.FileInfo(System.IO.Path.GetDirectoryName(strFile) & "\" & "ElriVo.xml")


        ' Create an Xml Document 
        Dim x As XmlDocument = New XmlDocument()


        ' Load the contents of the settings file 
        x.Load(f.FullName)

        Dim nodo As XmlNode
        ' Comment or text children have names other than "add", so the check below makes only add
        ' elements count.
        For Each nodo In x("configuration")("Usuario")
            If (nodo.Name = "add") Then
                ' The three key checks use different suffixes, so one node matches at most one of
                ' them. If a key appears twice, the last matching node wins.
                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    ' Any value other than exactly "1" restores Normal, so a minimised state is
                    ' never restored.
                    If (nodo.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If

                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    Me.TopLeftColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If (nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    Me.BottomRightColor.Color = Global.Funcion.Funcion.AColor(nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the current window state and colour names back into ElriVo.xml when the form closes.
    ''' Only add nodes that already exist are updated; keys missing from the file are not created,
    ''' so those settings are not saved. A missing file or section throws here just as it does in
    ''' Configuraciones.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Programacion que permite guardar parametros de configuracion 
        ' siguientes lineas son necesarias para conocer la ubicacion del archivo ElriVo.xml
        Dim strFile As [String] = [Assembly].GetExecutingAssembly().Location
        Dim f As FileInfo = New System.IO.FileInfo(Path.GetDirectoryName(strFile) & "\" & "ElriVo.xml")

        Dim x As XmlDocument = New XmlDocument()
        x.Load(f.FullName)

        Dim NodoPadre As XmlNode
        For Each NodoPadre In x("configuration")("Usuario")

            If (NodoPadre.Name = "add") Then
                If (NodoPadre.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    ' WindowState 2 is FormWindowState.Maximized. Normal and Minimized are both
                    ' stored as "0", so closing while minimised makes the form reopen Normal.
                    If (Me.WindowState = 2) Then
                        NodoPadre.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        NodoPadre.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (NodoPadre.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1") Then
                    NodoPadre.Attributes.GetNamedItem("value").Value = Color1
                End If

                If (NodoPadre.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2") Then
                    NodoPadre.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save rewrites the whole document loaded at the start of this handler, including the
        ' nodes it did not touch.
        x.Save(f.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress by texto rather than with Handles. Asc of the Escape
    ''' character is 27, the same as Keys.Escape, so Escape closes the form and every other key is
    ''' ignored here.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim ch As Short
        ch = Asc(e.KeyChar)
        If ch = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every criterion to its default. TextBox19 and Label12 are not cleared here, because
    ''' MonedaPredeterminada overwrites them with the default currency. Campo_clave_tablas is set
    ''' back to 0, the value the lookup handlers treat as no selection.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        Label15.Text = ""
        Label16.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label22.Text = ""
        Me.Label30.Text = ""
        Me.Label32.Text = ""
        Me.Label34.Text = ""
        Me.Label9.Text = ""
        Me.Label7.Text = ""
        ' ResetText returns both date boxes to their default text. Only Fecha2 then gets today's
        ' date, so by default there is no lower date bound.
        Fecha1.ResetText()
        Fecha2.ResetText()
        ' FlatRadioButton10 checked means ControlCargaDonacion sends resumenlineal = 1, and
        ' FlatCheckBox1 checked sends titulo = 1.
        FlatCheckBox1.Checked = True
        FlatRadioButton10.Checked = True
        ' Fecha2 must hold today's date before MonedaPredeterminada runs, because MonedaCotizacion
        ' looks up the rate for Fecha2's date.
        Fecha2.Text = Now.ToShortDateString
        Campo_clave_tablas = 0
        MonedaPredeterminada()
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips and attaches Salir to the form's KeyPress. Each call adds one
    ''' more Salir handler; in the code shown it is called only from _Load.
    ''' </summary>
    Public Sub texto()
        Label3.Text = "Desde Donante"
        Label10.Text = "Hasta Donante"
        Label17.Text = "Desde Número"
        Label14.Text = "Hasta Número"
        Label1.Text = "Desde Sucursal"
        Label4.Text = "Hasta Sucursal"
        Label5.Text = "Desde Servicio"
        Label11.Text = "Hasta Servicio"
        Label8.Text = "Desde Fecha"
        Label13.Text = "Hasta Fecha"
        Label38.Text = "Moneda Informe"
        Label39.Text = "Cotizacion"

        Me.Label6.Text = "Desde Vendedor"
        Me.Label2.Text = "Hasta Vendedor"

        FlatCheckBox1.Text = "Título en Todas las Páginas"
        ' The ampersand marks the next letter as the button's access key, so Alt+M triggers
        ' Mostrar and Alt+L triggers Limpiar.
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
        AddHandler KeyPress, AddressOf Salir

    End Sub

    ''' <summary>
    ''' Principal.AsignarEventos runs before any field is reset. Configuraciones runs after Limpiar
    ''' and texto, so the window state and colours apply to a filled form. An exception from
    ''' Configuraciones, such as a missing ElriVo.xml, ends the handler before cmdMostrar gets
    ''' focus.
    ''' </summary>
    Private Sub _Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Principal.AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
        cmdMostrar.Focus()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Nothing is built or shown unless Validaciones passes. ArmarCondicion must run before
    ''' ControlCargaDonacion, because the report call reads the condicionesresumen it rebuilds.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            ControlCargaDonacion()
        End If
    End Sub


    ''' <summary>
    ''' Same shape for every code box. A character not found in StringCadena is zeroed and swallowed
    ''' through e.Handled. Enter (13) moves focus to TextBox2, and '*' (42) opens the SUCURSAL
    ''' lookup. The StringCadena test runs first, so '*' reaches the lookup only when StringCadena
    ''' contains it. The '*' is always swallowed and never lands in the box.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox2.Focus()
            End If
        End If

        If ch = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            ' A non-zero Campo_clave_tablas counts as a pick: the row key goes to Tag, the number
            ' to Text and the description to Label18. When it is zero, the box keeps its current
            ' content.
            If Not Campo_clave_tablas = 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ch = 0

        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper branch bound: same filter as TextBox1. Enter moves on to TextBox9, and a lookup fills
    ''' Label30.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox9.Focus()
            End If
        End If

        If ch = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            ch = 0

        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower donor bound. The lookup lists PROVEEDOR rows under the ESAPOYO and CODEMPRESA filter
    ''' text and describes each as trimmed APELLIDO and NOMBRE joined by a space. Enter moves to
    ''' TextBox6.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox6.Focus()
            End If
        End If

        If ch = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Donante", "ESAPOYO = 1 AND CODEMPRESA = ")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label20.Text = Campo_descripcion_tablas
            End If
            ch = 0

        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper donor bound; a lookup fills Label32, and Enter moves on to the donation-number boxes.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox7.Focus()
            End If
        End If

        If ch = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Donante", "ESAPOYO = 1 AND CODEMPRESA = ")
            If Not Campo_clave_tablas = 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label32.Text = Campo_descripcion_tablas
            End If
            ch = 0

        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Lower donation-number bound. The lookup joins DONACION to PROVEEDOR and uses FECHAEMISION,
    ''' converted to text in SQL Server style 103 (dd/mm/yyyy), as the description. It also passes
    ''' the donor number and name with the captions Codigo and Donante.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox8.Focus()
            End If
        End If

        If ch = 42 Then
            Buscar_Tabla("DONACION A INNER JOIN PROVEEDOR CL ON A.CODPROVEEDOR = CL.CODPROVEEDOR", " CONVERT(VARCHAR(10), A.FECHAEMISION, 103)", "A.CODDONACION", "A.NUMDONACION", "Donaciones", " A.CODEMPRESA = ", "", "", "CL.NUMPROVEEDOR", "Codigo", " RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Donante")
            If Not Campo_clave_tablas = 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label16.Text = Campo_descripcion_tablas
            End If
            ch = 0

        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper donation-number bound. Enter wraps back to TextBox1, which ends the donor and donation
    ''' chain at the branch fields.
    ''' </summary>
    Private Sub TextBox8_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox1.Focus()
            End If
        End If

        If ch = 42 Then
            Buscar_Tabla("DONACION A INNER JOIN PROVEEDOR CL ON A.CODPROVEEDOR = CL.CODPROVEEDOR", " CONVERT(VARCHAR(10), A.FECHAEMISION, 103)", "A.CODDONACION", "A.NUMDONACION", "Donaciones", " A.CODEMPRESA = ", "", "", "CL.NUMPROVEEDOR", "Codigo", " RTRIM(CL.APELLIDO) + ' ' + RTRIM(CL.NOMBRE)", "Donante")
            If Not Campo_clave_tablas = 0 Then
                TextBox8.Tag = Campo_clave_tablas
                TextBox8.Text = Campo_numero_tablas
                Label15.Text = Campo_descripcion_tablas
            End If
            ch = 0

        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Lower product bound by CODIGOBARRA. The lookup searches PRODUCTOS with the CODFAMILIA filter
    ''' text shown and fills Label22. Enter moves to TextBox10.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox10.Focus()
            End If
        End If

        If ch = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Moneda", "CODFAMILIA = 8 AND CODEMPRESA = ")
            If Not Campo_clave_tablas = 0 Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label22.Text = Campo_descripcion_tablas
            End If
            ch = 0

        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper product bound; a lookup fills Label34, and Enter moves on to the date boxes.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                Fecha1.Focus()
            End If
        End If

        If ch = 42 Then
            Buscar_Tabla("PRODUCTOS", "DESPRODUCTO", "CODPRODUCTO", "CODIGOBARRA", "Buscar Moneda", "CODFAMILIA = 8 AND CODEMPRESA = ")
            If Not Campo_clave_tablas = 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label34.Text = Campo_descripcion_tablas
            End If
            ch = 0

        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The date boxes react only to Enter, which moves focus on, and to '*', which shows the
    ''' control's own Mensaje text. All other keys are left to the date control unfiltered.
    ''' </summary>
    Private Sub fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            Fecha2.Focus()
        End If
        If ch = 42 Then Mensaje(Fecha1.Mensaje)
    End Sub

    ''' <summary>
    ''' Enter moves from the upper date to the currency box.
    ''' </summary>
    Private Sub fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If ch = 13 Then
            TextBox19.Focus()
        End If
        If ch = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Report currency code. A lookup stores CODMONEDA in Tag, and DecimalMoneda, MonedaCotizacion
    ''' and the report call all read Tag, not Text.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TxtMoneda1.Focus()
            End If
        End If

        If ch = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Not Campo_clave_tablas = 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                ' Label12 is also passed to the report as the currency description.
                Label12.Text = Campo_descripcion_tablas
            End If
            ch = 0

        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Rate box: filtered like the code boxes but with no lookup. Enter goes straight to
    ''' cmdMostrar.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                cmdMostrar.Focus()
            End If
        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Up and Down arrows walk the same paths as Enter, in both directions. e.Handled keeps the
    ''' arrow from reaching the box. Going Down the order is TextBox1, 2, 9, 10, Fecha1, Fecha2,
    ''' TextBox19, TxtMoneda1 and back to TextBox1. TextBox5 to TextBox8 form a second chain that
    ''' joins at TextBox1.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox8.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Up from TextBox5 leaves the donor chain for Fecha2.
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox6.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox7.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox7_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox8.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox8_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox19.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox19_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Down wraps from TxtMoneda1 to TextBox1 and closes the loop, while Enter in this box goes to
    ''' cmdMostrar instead.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox19.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Runs after focus leaves the box. descripcion_rango receives the box, its label, the number
    ''' column, the table, the description expression and EmpCodigo, and whatever it returns is
    ''' shown through Mensaje.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Donor bounds describe rows as APELLIDO and NOMBRE joined by a space, without the RTRIM
        ' the lookup applies.
        Mensaje(funcion.descripcion_rango(TextBox5, Label20, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO + ' ' + NOMBRE ", EmpCodigo))
    End Sub

    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(funcion.descripcion_rango(TextBox6, Label32, "NUMPROVEEDOR", "PROVEEDOR", "APELLIDO + ' ' + NOMBRE ", EmpCodigo))
    End Sub

    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        ' Donation bounds show FECHAEMISION as dd/mm/yyyy text, matching the lookup's description.
        Mensaje(funcion.descripcion_rango(TextBox7, Label16, "NUMDONACION", "DONACION", "CONVERT(VARCHAR(10),FECHAEMISION,103)", EmpCodigo))
    End Sub

    Private Sub TextBox8_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.Validated
        Mensaje(funcion.descripcion_rango(TextBox8, Label15, "NUMDONACION", "DONACION", "CONVERT(VARCHAR(10),FECHAEMISION,103)", EmpCodigo))
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label22, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label34, "CODIGOBARRA", "PRODUCTOS", "DESPRODUCTO", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Shows the date control's own Mensaje. Fecha1 may stay empty, which leaves the lower date
    ''' bound open.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
        ' An empty Fecha2 is replaced with today, so leaving this box never leaves the upper date
        ' bound open.
        If Fecha2.FechaCadena = "" Then
            Fecha2.Text = Now.ToShortDateString
        End If
    End Sub

    ''' <summary>
    ''' Checks the typed code against MONEDA. Clearing the box restores the default currency through
    ''' MonedaPredeterminada. Any other value reloads the decimals first and then the rate for that
    ''' currency on Fecha2's date.
    ''' </summary>
    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        Mensaje(funcion.validacion_codigo_tabla_dependiente(cmdMostrar, TextBox19, Label12, "CODMONEDA", "MONEDA", "DESMONEDA", "NUMMONEDA", EmpCodigo))

        If TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    ''' <summary>
    ''' Returns False at the first failing rule, after showing a message and focusing the box to
    ''' correct. The rules run in order: branch range, donor range, product range, currency present,
    ''' rate present, date order. A range is checked only when both ends hold non-blank text. The
    ''' seller and donation-number ranges are not compared here.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' The comparison is on the text, character by character. For example, From "9" with To
            ' "10" fails, because "9" sorts after "10".
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return (False)
            End If
        End If

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return (False)
            End If
        End If

        If TextBox9.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
            If TextBox9.Text > TextBox10.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return (False)
            End If
        End If


        If TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            TextBox19.Focus()
            Return (False)
        Else
            If TxtMoneda1.Text.Trim = "" Then
                Mensaje("Debe ingresar una cotizacion")
                TxtMoneda1.Focus()
                Return (False)
            Else


                ' Dates are compared through FechaDate rather than their text, so the order
                ' follows the calendar, and equal dates pass.
                If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
                    If Fecha2.FechaDate < Fecha1.FechaDate Then
                        Mensaje("La fecha desde debe ser Menor")
                        Fecha2.Focus()
                        Return (False)
                    End If
                End If

                Return (True)
            End If
        End If


    End Function

    ''' <summary>
    ''' Doubles every single quote so the value stays inside its SQL string literal; for example
    ''' AB'C becomes AB''C.
    ''' </summary>
    Private Function Comillas(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds both filter strings from scratch. For each from/to pair: both filled gives a closed
    ''' range, only From gives &gt;=, only To gives &lt;=, and neither adds nothing. Values are
    ''' quoted, so SQL compares them as strings. For example, TextBox1 "3" with TextBox2 empty
    ''' yields AND S.NUMSUCURSAL &gt;= '3'. The aliases S, D, P, PR and VEN must exist in the query
    ''' that receives the text.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionesresumen = ""
        ' Length is taken without Trim, so a box holding only spaces still adds a clause, unlike
        ' in Validaciones.
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(TextBox2.Text) & "' "
            condicionesresumen = condicionesresumen & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & Comillas(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox1.Text) & "'"
            condicionesresumen = condicionesresumen & "AND S.NUMSUCURSAL >= '" & Comillas(TextBox1.Text) & "'"
        End If
        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" & Comillas(TextBox2.Text) & "' "
            condicionesresumen = condicionesresumen & "AND S.NUMSUCURSAL <= '" & Comillas(TextBox2.Text) & "' "
        End If

        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND D.NUMDONACION >= '" & Comillas(TextBox7.Text) & "' AND D.NUMDONACION <= '" & Comillas(TextBox8.Text) & "' "
            condicionesresumen = condicionesresumen & "AND D.NUMDONACION >= '" & Comillas(TextBox7.Text) & "' AND D.NUMDONACION <= '" & Comillas(TextBox8.Text) & "' "
        End If
        If TextBox7.Text.Length <> 0 And TextBox8.Text.Length = 0 Then
            condiciones = condiciones & "AND D.NUMDONACION >= '" & Comillas(TextBox7.Text) & "'"
            condicionesresumen = condicionesresumen & "AND D.NUMDONACION >= '" & Comillas(TextBox7.Text) & "'"
        End If
        If TextBox7.Text.Length = 0 And TextBox8.Text.Length <> 0 Then
            condiciones = condiciones & "AND D.NUMDONACION <= '" & Comillas(TextBox8.Text) & "' "
            condicionesresumen = condicionesresumen & "AND D.NUMDONACION <= '" & Comillas(TextBox8.Text) & "' "
        End If


        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND P.NUMPROVEEDOR >= '" & Comillas(TextBox5.Text) & "' AND P.NUMPROVEEDOR <= '" & Comillas(TextBox6.Text) & "' "
            condicionesresumen = condicionesresumen & "AND P.NUMPROVEEDOR >= '" & Comillas(TextBox5.Text) & "' AND P.NUMPROVEEDOR <= '" & Comillas(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox6.Text.Length = 0 Then
            condiciones = condiciones & "AND P.NUMPROVEEDOR >= '" & Comillas(TextBox5.Text) & "'"
            condicionesresumen = condicionesresumen & "AND P.NUMPROVEEDOR >= '" & Comillas(TextBox5.Text) & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox6.Text.Length <> 0 Then
            condiciones = condiciones & "AND P.NUMPROVEEDOR <= '" & Comillas(TextBox6.Text) & "' "
            condicionesresumen = condicionesresumen & "AND P.NUMPROVEEDOR <= '" & Comillas(TextBox6.Text) & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND PR.CODIGOBARRA >= '" & Comillas(TextBox9.Text) & "' AND PR.CODIGOBARRA <= '" & Comillas(TextBox10.Text) & "' "
            condicionesresumen = condicionesresumen & "AND PR.CODIGOBARRA >= '" & Comillas(TextBox9.Text) & "' AND PR.CODIGOBARRA <= '" & Comillas(TextBox10.Text) & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condiciones = condiciones & "AND PR.CODIGOBARRA >= '" & Comillas(TextBox9.Text) & "'"
            condicionesresumen = condicionesresumen & "AND PR.CODIGOBARRA >= '" & Comillas(TextBox9.Text) & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condiciones = condiciones & "AND PR.CODIGOBARRA <= '" & Comillas(TextBox10.Text) & "' "
            condicionesresumen = condicionesresumen & "AND PR.CODIGOBARRA <= '" & Comillas(TextBox10.Text) & "' "
        End If

        ' For sellers, TextBox4 is the lower bound and TextBox3 the upper.
        If TextBox4.Text.Length <> 0 And TextBox3.Text.Length <> 0 Then
            condiciones = condiciones & "AND VEN.NUMVENDEDOR >= '" & Comillas(TextBox4.Text) & "' AND VEN.NUMVENDEDOR <= '" & Comillas(TextBox3.Text) & "' "
            condicionesresumen = condicionesresumen & "AND VEN.NUMVENDEDOR >= '" & Comillas(TextBox4.Text) & "' AND VEN.NUMVENDEDOR <= '" & Comillas(TextBox3.Text) & "' "
        End If
        If TextBox4.Text.Length <> 0 And TextBox3.Text.Length = 0 Then
            condiciones = condiciones & "AND VEN.NUMVENDEDOR >= '" & Comillas(TextBox4.Text) & "'"
            condicionesresumen = condicionesresumen & "AND VEN.NUMVENDEDOR >= '" & Comillas(TextBox4.Text) & "'"
        End If
        If TextBox4.Text.Length = 0 And TextBox3.Text.Length <> 0 Then
            condiciones = condiciones & "AND VEN.NUMVENDEDOR <= '" & Comillas(TextBox3.Text) & "' "
            condicionesresumen = condicionesresumen & "AND VEN.NUMVENDEDOR <= '" & Comillas(TextBox3.Text) & "' "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' BETWEEN includes both end dates. FechaCadena is inserted as-is, without Comillas,
            ' and converted by CAST AS DATETIME.
            condiciones = condiciones & " AND D.FECHAEMISION BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
            condicionesresumen = condicionesresumen & " AND D.FECHAEMISION BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condiciones = condiciones & " AND  D.FECHAEMISION  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) "
            condicionesresumen = condicionesresumen & " AND  D.FECHAEMISION  >= CAST('" & Fecha1.FechaCadena & "' AS DATETIME ) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condiciones = condiciones & " AND D.FECHAEMISION   <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
            condicionesresumen = condicionesresumen & " AND D.FECHAEMISION   <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME ) "
        End If


    End Sub

    ''' <summary>
    ''' Maps the form options to flags and opens the report in a new maximised viewer on each call.
    ''' titulo is 1 when FlatCheckBox1 is checked. resumenlineal is 1 for FlatRadioButton10 and 0
    ''' for FlatRadioButton11; if neither is checked, it keeps the Byte default of 0.
    ''' </summary>
    Sub ControlCargaDonacion()

        Dim titulo As Byte

        If FlatCheckBox1.Checked Then
            titulo = 1
        Else
            titulo = 0

        End If

        Dim resumenlineal As Byte
        Dim resumendetalle As Integer

        If FlatRadioButton10.Checked Then
            resumenlineal = 1
        ElseIf FlatRadioButton11.Checked Then
            resumenlineal = 0
        End If

        ver = New VerInformes
        reporte = New Reportes.infControlCargaSucursal
        ' The currency goes as its key from TextBox19.Tag, with its description and the typed
        ' rate, and canDecimales must already have been set by DecimalMoneda. The seller bounds
        ' are not passed as separate arguments; they reach the report only through
        ' condicionesresumen.
        reporte.SetDataSource(informe.infControlCargaSucursal(TextBox19.Tag, Label12.Text, TxtMoneda1.Text,
                                                               canDecimales,
                                    TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text,
                                    TextBox5.Text, Label20.Text, TextBox6.Text, Label32.Text,
                                    TextBox7.Text, TextBox8.Text, TextBox9.Text, Label22.Text, TextBox10.Text, Label34.Text,
                                    Fecha1.FechaCadena, Fecha2.FechaCadena, condicionesresumen, titulo, resumenlineal))

        ' The group tree panel is hidden, and the report becomes the viewer's source before Show,
        ' so the viewer opens with it already loaded.
        ver.MyCrystalReportViewer1.DisplayGroupTree = False
        ver.MyCrystalReportViewer1.ReportSource = reporte
        ver.WindowState = FormWindowState.Maximized
        ver.Show()

    End Sub
    ''' <summary>
    ''' Calls Predeterminado with PRIORIDAD as its last argument and loads the first returned row
    ''' into TextBox19.Tag, TextBox19 and Label12, then loads the decimals and rate for that
    ''' currency. When the table is empty, Rows(0) throws, the empty Catch skips the decimal and
    ''' rate loading, and Finally warns if TextBox19 is still empty.
    ''' </summary>
    Private Sub MonedaPredeterminada()
        Try
            Dim d_moneda As New DataTable
            d_moneda = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            TextBox19.Tag = d_moneda.Rows(0).Item("CODMONEDA")
            TextBox19.Text = d_moneda.Rows(0).Item("NUMMONEDA")
            Label12.Text = d_moneda.Rows(0).Item("DESMONEDA")
            ' DecimalMoneda and MonedaCotizacion both read TextBox19.Tag, so they must run after
            ' it is set above.
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            If TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the selling rate for the currency in TextBox19.Tag on Fecha2's date. If no row comes
    ''' back, Rows(0) throws, the exception is caught, and TxtMoneda1 is cleared.
    ''' The rate is read only here, so later changes to Fecha2 do not refresh it.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim d_moneda As New DataTable
            d_moneda = funcion.Moneda_Cotizacion(EmpCodigo, TextBox19.Tag, Fecha2.FechaCadena).Tables("Table")
            ' Only the COTIZACION1VENTA column of the first returned row is used; any further rows
            ' are ignored.
            TxtMoneda1.TextoSQL(d_moneda.Rows(0).Item("COTIZACION1VENTA"))

        Catch ex As Exception
            TxtMoneda1.Text = ""
        Finally
            ' OrElse stops after the empty test, so the comparison with 0 runs only on non-empty
            ' text. A rate of 0 also triggers the prompt.
            If TxtMoneda1.Text = "" OrElse TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & Fecha2.FechaCadena & " , por favor ingrese una")
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Sets two separate decimal counts. The rate box's input decimals come from the company-wide
    ''' DecimalPrincipal flag, and canDecimales for report amounts comes from the currency's
    ''' DECIMALES column. For example, DECIMALES "0" gives canDecimales 0, while "2" or any other
    ''' text gives CANDECIMALESIMPORTE.
    ''' </summary>
    Private Sub DecimalMoneda()
        If funcion.DecimalPrincipal(EmpCodigo) = False Then
            TxtMoneda1.TxtMonedaDecimales = 0
        Else
            TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If

        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub FlatRadioButton10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatRadioButton10.CheckedChanged

    End Sub

    ''' <summary>
    ''' Option 10 locks the branch and product range boxes, and option 11 unlocks them. Disabling
    ''' only blocks editing: text already in these boxes still goes into ArmarCondicion and the
    ''' report call.
    ''' </summary>
    Private Sub FlatRadioButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatRadioButton10.Click
        TextBox1.Enabled = False
        TextBox2.Enabled = False
        TextBox9.Enabled = False
        TextBox10.Enabled = False
    End Sub

    Private Sub FlatRadioButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlatRadioButton11.Click
        TextBox1.Enabled = True
        TextBox2.Enabled = True
        TextBox9.Enabled = True
        TextBox10.Enabled = True
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        ' Seller bounds are checked against VENDEDOR, with DESVENDEDOR as the description shown in
        ' the label.
        Mensaje(funcion.descripcion_rango(TextBox4, Label9, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Mensaje(funcion.descripcion_rango(TextBox3, Label7, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
    End Sub

    ''' <summary>
    ''' Lower seller bound. Enter moves to TextBox3, and the VENDEDOR lookup passes the same ESAPOYO
    ''' and CODEMPRESA filter text as the donor boxes.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                TextBox3.Focus()
            End If
        End If

        If ch = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "ESAPOYO = 1 AND CODEMPRESA = ")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label9.Text = Campo_descripcion_tablas
            End If
            ch = 0

        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper seller bound. Enter goes straight to cmdMostrar, ending the seller chain, and a lookup
    ''' fills Label7.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim ch As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(ch)) = 0 Then
            ch = 0
        Else
            If ch = 13 Then
                cmdMostrar.Focus()
            End If
        End If

        If ch = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "ESAPOYO = 1 AND CODEMPRESA = ")
            If Not Campo_clave_tablas = 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas
            End If
            ch = 0

        End If
        If (ch = 0) Then
            e.Handled = True
        End If
    End Sub
End Class
End Namespace

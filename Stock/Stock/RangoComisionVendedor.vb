' Lets the user pick a branch range, a date range and a seller range, turns those choices into an
' SQL filter fragment, and opens the seller commission summary report in a Crystal Reports viewer.
' On load the form styles its direct child controls, clears the fields, fills both branch boxes
' with the user's own branch, and then applies the saved window state and gradient colours from
' ElriVo.xml. When the form closes it writes those settings back to the same file. The '*' key
' opens lookups that communicate through shared globals such as Campo_clave_tablas. The Mostrar
' button runs three steps in order: Validaciones, ArmarCondicion1 and infComisionVendedor1.
Imports MetroFramework
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace stock
Partial Public Class RangoComisionVendedor
    Dim SentInformes As New SentInformes.Informes
    ''' <summary>
    ''' Shared helper instance used by texto, the '*' lookups and the Validated handlers to read
    ''' branch and seller descriptions from the database.
    ''' </summary>
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Filter fragments rebuilt from scratch on each build. Every piece starts with "AND", so each
    ''' fragment can be appended after a query's existing WHERE conditions. Only Condiciones reaches
    ''' the report.
    ''' </summary>
    Dim condicionesCobranza, condicionesPendiente, condicionesContado, Condiciones As String
    ''' <summary>
    ''' Colour names captured by ColorChanged and written back by _Closing. They stay Nothing until
    ''' a colour picker raises ColorChanged.
    ''' </summary>
    Dim Color1, Color2 As String
    Dim canDecimales As Integer
    Dim TInforme As Integer

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

    ''' <summary>
    ''' Repaints so OnPaintBackground picks up the new colour at once. It also stores the colour
    ''' names in the form that _Closing saves and Configuraciones later passes to Funcion.AColor.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' LinearGradientBrush throws when the client rectangle has zero width or height, as when the
    ''' form is minimized. The empty Catch then skips painting instead of raising, and Finally still
    ''' disposes the brush.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim br As Brush = Nothing
        Try
            'Creo el objeto Brush (Pincel)
            br = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)


            'Pinto todo el conjunto de controles del form
            e.Graphics.FillRectangle(br, Me.ClientRectangle)
        Catch
        Finally
            'Libero los recursos ocupados por el 'pincel' Brush
            If br IsNot Nothing Then br.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full repaint on resize, because the gradient is computed from ClientRectangle.
    ''' Without it, only newly exposed strips would be painted, with a gradient sized for the new
    ''' rectangle.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml, which sits next to the executable. Load throws if the file is missing.
    ''' Under configuration/Usuario, the "add" entries keyed by the form Name set the window state
    ''' ("1" means maximized). The entries keyed Name + "Color1" and Name + "Color2" set the
    ''' gradient colours. Every "add" node needs a key attribute, and matching nodes need a value.
    ''' </summary>
    Public Sub Configuraciones()

        ' ElriVo.xml is located in the folder of the running assembly, not the current working
        ' directory.
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim s As String = a.Location
        Dim s1 As String = s
        s1 = System.IO.Path.GetDirectoryName(s)
        Dim fi As New System.IO.FileInfo(s1 + "\ElriVo.xml")
        Dim objeto_xml As New System.Xml.XmlDocument

        objeto_xml.Load(fi.FullName)

        Dim xNode As System.Xml.XmlNode

        ' Item returns Nothing when the configuration or Usuario element is missing, so this loop
        ' throws in that case. Comments and other non-"add" children are skipped by the Name test
        ' below.
        For Each xNode In objeto_xml.Item("configuration").Item("Usuario")

            If xNode.Name = "add" Then

                ' The three key tests are separate Ifs, so every "add" node is compared against
                ' all three keys. For a form whose Name is RangoComisionVendedor, the keys matched
                ' are RangoComisionVendedor, RangoComisionVendedorColor1 and
                ' RangoComisionVendedorColor2.
                If xNode.Attributes.GetNamedItem("key").Value = Name.ToString Then

                    ' Only the exact string "1" maximizes the form; any other value, including "2"
                    ' or an empty string, gives a normal window.
                    If xNode.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString())
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(xNode.Attributes.GetNamedItem("value").Value.ToString())
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones, but in the other direction. It only overwrites "add" nodes that
    ''' already exist and never creates one, so a key missing from the file is silently not saved.
    ''' The file is rewritten on every close, including a close triggered by Escape through Salir.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim s As String = a.Location
        Dim s1 As String = s
        s1 = System.IO.Path.GetDirectoryName(s)
        Dim fi As New System.IO.FileInfo(s1 + "\ElriVo.xml")
        Dim objeto_xml As New System.Xml.XmlDocument

        objeto_xml.Load(fi.FullName)

        Dim xNode As System.Xml.XmlNode

        For Each xNode In objeto_xml.Item("configuration").Item("Usuario")

            If xNode.Name = "add" Then
                If xNode.Attributes.GetNamedItem("key").Value = Name.ToString Then
                    ' A minimized form is stored as "0", the same as a normal one, so it reopens
                    ' normal.
                    If WindowState = FormWindowState.Maximized Then
                        xNode.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNode.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color1" Then
                    ' If ColorChanged never fired during this session, Color1 is still Nothing
                    ' when it is assigned here.
                    xNode.Attributes.GetNamedItem("value").Value = Color1
                End If

                If xNode.Attributes.GetNamedItem("key").Value = Name.ToString + "Color2" Then
                    xNode.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next

        ' Overwrites ElriVo.xml in place with the updated values.
        objeto_xml.Save(fi.FullName)

    End Sub

    ''' <summary>
    ''' Hooks Salir and applies fonts and colours to the given control and its direct children only;
    ''' controls nested inside a GroupBox or panel are not visited. Fonts are the global sizes plus
    ''' 0.25 point. Types are matched by exact GetType.Name, so a subclass with another type name
    ''' gets no styling.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion
        Dim tam1 As Single = TAMANO1 + 0.25
        Dim tam2 As Single = TAMANO2 + 0.25
        Dim tam3 As Single = TAMANO3 + 0.25
        Dim tam4 As Single = TAMANO4 + 0.25
        AddHandler elControl.KeyPress, AddressOf Salir
        ' Each type test below is an independent If, and a control takes the font and colour of
        ' every test its type name matches.
        For Each c As Control In elControl.Controls
            AddHandler c.KeyPress, AddressOf Salir

            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Then
                c.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ' Each CONCOLOR channel from ColorRed, ColorGreen or ColorBlue must be in the
                ' range 0 to 255. Otherwise the conversion to Byte throws OverflowException.
                c.ForeColor = Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR1), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR1), Byte), Integer))
            End If
            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", tam2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR2), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR2), Byte), Integer))
            End If
            If c.GetType.Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", tam1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR4), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR4), Byte), Integer))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
            If c.GetType.Name = "TxtMoneda" Then
                c.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
            If c.GetType.Name = "Combobox" Then
                c.Font = New Font("Microsoft Sans Serif", tam3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CType(CType(sentFuncion.ColorRed(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorGreen(CONCOLOR3), Byte), Integer), CType(CType(sentFuncion.ColorBlue(CONCOLOR3), Byte), Integer))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Escape (character 27) closes the form, which also runs _Closing and saves the settings. This
    ''' handler runs alongside the controls' own KeyPress handlers, not instead of them.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim a As Short = Asc(e.KeyChar)

        If a = 27 Then
            Close()
        End If

    End Sub

    ''' <summary>
    ''' "0" is the "no message" value returned by descripcion_rango and by the date controls'
    ''' Mensaje. Any other string, even an empty one, shows an auto-hiding popup.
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
    ''' Resets every filter. The branch boxes end up blank here. On load, texto runs afterwards and
    ''' refills them, but cmdLimpiar does not call texto, so they stay blank after a manual clear.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Label30.Text = ""
        Label32.Text = ""
        ' ResetText clears any pending edit first; both dates are then set to today in the current
        ' culture's short date format.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        RadioButton2.Checked = True
        ' TInforme is reset with the other selections.
        TInforme = 0
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Sets captions and tooltips. It then preloads both branch bounds with the number and
    ''' description of the user's branch, looked up by SucCodigo within EmpCodigo, so by default the
    ''' report covers a single branch.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        Label5.Text = "Desde Vendedor"
        Label6.Text = "Hasta Vendedor"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

        TextBox1.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        TextBox2.Text = sentFuncion.Descripcion_Tabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", SucCodigo, EmpCodigo)
        ' Users with a level other than 1 cannot edit the branch range. ArmarCondicion1 ignores
        ' these boxes for such users and filters on SucCodigo instead.
        If UsuNivel <> 1 Then
            TextBox1.Enabled = False
            TextBox2.Enabled = False
        Else
            TextBox1.Enabled = True
            TextBox1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The order matters. Limpiar must run before texto, or it would wipe the branch defaults.
    ''' Configuraciones runs last so the saved window state and colours win over anything set
    ''' earlier.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Parameters reach the BuscarCodigo dialog through the global fields CodigoBus,
    ''' DescripcionBus, NumCodigoBus and NombretablaBus. The chosen key comes back in
    ''' Campo_clave_tablas.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        ' se configura el form para que llamar a la tabla
        Dim elResultado As parametros
        Dim mBuscar As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion
        ' Reset to 0 first, so a cancelled search leaves 0 behind. The callers still look up key 0
        ' and blank a description that comes back as "0".
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        mBuscar.Text = nombre_tabla
        ' ShowDialog blocks until the lookup closes; the dialog is disposed afterwards because a
        ' form shown modally is not disposed on close.
        mBuscar.ShowDialog()
        If mBuscar.DialogResult = DialogResult.OK Then
            elResultado = mBuscar.ResultadoBusqueda
            Campo_clave_tablas = elResultado.CodBuscar

        End If

        mBuscar.Dispose()

    End Sub

    ''' <summary>
    ''' Enter moves to the upper branch bound. '*' (character 42) opens the branch lookup and binds
    ''' the chosen branch number into the box. Setting e.Handled keeps the '*' out of the text.
    ''' Character 0 is swallowed as well.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim dsDatos As New DataSet

        If KeyAscii = 0 Then
            e.Handled = True
        ElseIf KeyAscii = 13 Then
            TextBox2.Focus()
        ElseIf KeyAscii = 42 Then
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' Existing bindings are cleared first, because WinForms throws if a second binding is
            ' added to the same Text property.
            TextBox1.DataBindings.Clear()
            dsDatos.Dispose()
            dsDatos.Clear()
            dsDatos = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            ' The returned DataSet must contain a table named "Table" with a NUMCODIGO column;
            ' otherwise creating the binding throws.
            TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatos, "Table.NUMCODIGO"))
            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            If Label18.Text = "0" Then
                Label18.Text = ""
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same lookup flow for the upper branch bound; Enter moves on to the first date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim dsDatos As New DataSet

        If KeyAscii = 0 Then
            e.Handled = True
        ElseIf KeyAscii = 13 Then
            Fecha1.Focus()
        ElseIf KeyAscii = 42 Then
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            TextBox2.DataBindings.Clear()
            dsDatos.Dispose()
            dsDatos.Clear()
            dsDatos = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatos, "Table.NUMCODIGO"))
            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then
                Label30.Text = ""
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the second date. '*' shows whatever message the date control currently
    ''' reports, suppressed when it is "0".
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            Fecha2.Focus()
        ElseIf KeyAscii = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the lower seller bound; '*' shows the control's message.
    ''' </summary>
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            TextBox5.Focus()
        ElseIf KeyAscii = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Same lookup flow as the branch boxes, but against the VENDEDOR table, with Label20 showing
    ''' the seller description.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim dsDatos As New DataSet

        If KeyAscii = 0 Then
            e.Handled = True
        ElseIf KeyAscii = 13 Then
            TextBox6.Focus()
        ElseIf KeyAscii = 42 Then
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", 2)
            TextBox5.DataBindings.Clear()
            dsDatos.Dispose()
            dsDatos.Clear()
            dsDatos = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)
            TextBox5.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatos, "Table.NUMCODIGO"))
            Label20.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)
            If Label20.Text = "0" Then
                Label20.Text = ""
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Upper seller bound; Enter moves focus to the Mostrar button so a further Enter runs the
    ''' report.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Dim dsDatos As New DataSet

        If KeyAscii = 0 Then
            e.Handled = True
        ElseIf KeyAscii = 13 Then
            cmdMostrar.Focus()
        ElseIf KeyAscii = 42 Then
            buscar_tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", 2)
            TextBox6.DataBindings.Clear()
            dsDatos.Dispose()
            dsDatos.Clear()
            dsDatos = sentFuncion.DsRecorrerTabla("NUMVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)
            TextBox6.DataBindings.Add(New System.Windows.Forms.Binding("Text", dsDatos, "Table.NUMCODIGO"))
            Label32.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "CODVENDEDOR", Campo_clave_tablas, EmpCodigo)
            If Label32.Text = "0" Then
                Label32.Text = ""
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows move around a ring of six fields: TextBox1, TextBox2, Fecha1, Fecha2,
    ''' TextBox5, TextBox6 and back to TextBox1. Up from TextBox1 wraps to TextBox6.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox2.Focus()
        End Select
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                Fecha1.Focus()
        End Select
    End Sub

    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
            Case Keys.Down
                Fecha2.Focus()
        End Select
    End Sub

    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox5.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select
    End Sub

    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Dim MensajeError As String
        ' After focus leaves, descripcion_rango fills Label18 with the branch description for the
        ' typed number. It returns either "0" or a message for Mensaje to show.
        MensajeError = sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Mensaje(MensajeError)
    End Sub

    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Dim MensajeError As String
        MensajeError = sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo)
        Mensaje(MensajeError)
    End Sub

    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows the date control's own validation message when it is not "0".
        Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim MensajeError As String
        MensajeError = sentFuncion.descripcion_rango(TextBox5, Label20, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo)
        Mensaje(MensajeError)
    End Sub

    Private Sub TextBoX6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Dim MensajeError As String
        MensajeError = sentFuncion.descripcion_rango(TextBox6, Label32, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo)
        Mensaje(MensajeError)
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' ArmarCondicion1 must run before infComisionVendedor1, because the report call reads
        ' Condiciones.
        If Validaciones() = True Then
            ArmarCondicion1()
            infComisionVendedor1()
        End If
    End Sub

    ''' <summary>
    ''' Trims the value and doubles single quotes so it stays inside the surrounding '...' literal;
    ''' for example, O'Neil becomes O''Neil. Date strings are inserted without passing through this.
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        Return valor.Trim.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds three fragments with aliases S., VE. and C. When both branch bounds are set, that
    ''' filter goes only into Condiciones; when just one is set, it goes into the other three.
    ''' Cobranza is filtered on C.FECHACOBRO and Contado on V.FECHAVENTA, and Pendiente gets no date
    ''' filter.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicionesCobranza = "" : condicionesPendiente = "" : condicionesContado = ""
        Condiciones = ""
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            Condiciones &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicionesCobranza &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "
            condicionesPendiente &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "
            condicionesContado &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionesCobranza &= "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
            condicionesPendiente &= "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
            condicionesContado &= "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
        End If

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            condicionesCobranza &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
            condicionesPendiente &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
            condicionesContado &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condicionesCobranza &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' "
            condicionesPendiente &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' "
            condicionesContado &= "AND VE.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condicionesCobranza &= "AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
            condicionesPendiente &= "AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
            condicionesContado &= "AND VE.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
        End If

        ' BETWEEN includes both end dates. FechaCadena is inserted raw inside CAST, so its format
        ' must be one the database can parse as DATETIME.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicionesCobranza &= "AND C.FECHACOBRO BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesContado &= "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionesCobranza &= "AND C.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
            condicionesContado &= "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionesCobranza &= "AND C.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesContado &= "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
    End Sub

    ''' <summary>
    ''' Builds the single Condiciones fragment the report uses. For example, with level 2, SucCodigo
    ''' 3, sellers 10 to 20 and no dates, it yields "AND VN.NUMVENDEDOR &gt;= '10' AND
    ''' VN.NUMVENDEDOR &lt;= '20' and V.codsucursal = 3".
    ''' </summary>
    Private Sub ArmarCondicion1()
        condicionesCobranza = "" : condicionesPendiente = "" : condicionesContado = ""
        Condiciones = ""
        ' The typed branch range is honoured only for level-1 users; everyone else is fixed to
        ' their own branch further down.
        If UsuNivel = 1 Then
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
                Condiciones &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
            End If
            If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
                Condiciones &= "AND S.NUMSUCURSAL >= '" & TextoSql(TextBox1.Text) & "' "
            End If
            If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
                Condiciones &= "AND S.NUMSUCURSAL <= '" & TextoSql(TextBox2.Text) & "' "
            End If
        End If
        ' A missing bound leaves that side open; with both seller boxes empty, no seller condition
        ' is added at all.
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            Condiciones &= "AND VN.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' AND VN.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            Condiciones &= "AND VN.NUMVENDEDOR >= '" & TextoSql(TextBox5.Text) & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            Condiciones &= "AND VN.NUMVENDEDOR <= '" & TextoSql(TextBox6.Text) & "' "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            Condiciones &= "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            Condiciones &= "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            Condiciones &= "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        ' Level 1 gets no branch restriction beyond the typed range. Level 2 and every other level
        ' get the same equality on SucCodigo, inserted unquoted as a number.
        If UsuNivel = 1 Then
        ElseIf UsuNivel = 2 Then

            Condiciones &= "and V.codsucursal = " & SucCodigo & ""
        Else
            Condiciones &= "and V.codsucursal = " & SucCodigo & ""
        End If
    End Sub

    ''' <summary>
    ''' Checks each range whose two bounds are both filled, and stops at the first bad one, focusing
    ''' its upper bound. Branch and seller numbers are compared as text, so "9" to "10" is rejected
    ''' because "9" sorts after "1".
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The test on FechaCadena only guards entry; the comparison parses the visible Text
            ' with CDate, which throws if that text is not a valid date in the current culture.
            If CDate(Fecha1.Text) > CDate(Fecha2.Text) Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                Fecha2.Focus()
                Return False
            End If
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            If TextBox5.Text > TextBox6.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox6.Focus()
                Return False
            End If
        End If
        ' Ranges with one or both bounds empty always pass.
        Return True
    End Function

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Only Limpiar runs, so the branch boxes stay blank. For users below level 1 those boxes are
    ''' disabled and also ignored by ArmarCondicion1.
    ''' </summary>
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub


    ''' <summary>
    ''' The commission of each seller of the ranges (SentInformes.Informes.infComisionVendedor) in
    ''' the sellers' commission summary.
    ''' </summary>
    Private Sub infComisionVendedor1()
        ' A new viewer and report object are created on every click, so several report windows can
        ' be open at once. Show is non-modal, leaving this form usable.
        Ver = New VerInformes
        reporte = New Reportes.infComisionVendedorResumen
        ' The raw box and date values are passed alongside Condiciones, so the report receives
        ' both the bounds and the already-built filter text.
        reporte.SetDataSource(informe.infComisionVendedor(TextBox1.Text, TextBox2.Text, TextBox5.Text, TextBox6.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, Condiciones))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
End Class
End Namespace

' Provides a report filter form in which the user picks a branch range, a date range, a card range
' and a range of production order numbers, then requests a report. On load it styles and hooks up
' the controls, clears the inputs, sets captions and restores the window state and gradient
' colours from an XML file beside the assembly; on closing it writes those values back to the same
' file. Enter, arrow keys and '*' move focus or open code lookups, and Validated handlers fill the
' description labels and show popup messages. Clicking Mostrar checks each range, builds SQL
' condition fragments into the Condiciones field and only then calls infControlIngreso.
Imports System.Xml
Namespace stock
Partial Public Class ControlIngProdTerOF
    Private SentInformes As New SentInformes.Informes
    Private sentFuncion As New Funcion.Funcion
    Dim condicionesCobranza As String
    Dim condicionesPendiente As String
    Dim condicionesContado As String
    Dim Condiciones As String
    ''' <summary>
    ''' Colour names last recorded by ColorChanged; _Closing saves them under the keys Name+"Color1"
    ''' and Name+"Color2".
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim canDecimales As Integer
    ''' <summary>
    ''' Reset to 0 by Limpiar.
    ''' </summary>
    Dim TInforme As Integer
    Private Sub ColorChanged(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged
        ' Repaints so OnPaintBackground redraws the gradient with the new colours, then keeps the
        ' colour names for saving on close.
        Refresh()
        Color1 = CStr(TopLeftColor.Color.Name)
        Color2 = CStr(BottomRightColor.Color.Name)
    End Sub

    ''' <summary>
    ''' Fills the client area with a diagonal gradient from TopLeftColor to BottomRightColor instead
    ''' of the plain back colour.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim brush As System.Drawing.Brush
        ' Any exception while building or drawing the brush is swallowed, so a failed paint leaves
        ' the background undrawn rather than stopping the form; LinearGradientBrush throws, for
        ' example, when the client rectangle has zero width or height.
        Try
            brush = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(brush, ClientRectangle)
        Catch
        Finally
            ' The Finally block disposes the brush whether or not drawing succeeded, releasing its
            ' GDI+ resources on every paint.
            If Not brush Is Nothing Then
                brush.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The gradient depends on ClientRectangle, so each resize forces a full repaint to stretch it
    ''' to the new size.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

#Region "Métodos Generales"
#Region "Configuraciones"
    ''' <summary>
    ''' Reads the configuration/Usuario section of ElriVo.xml in the assembly's folder and applies
    ''' the entries whose key matches this form's Name. The file must exist and contain that
    ''' section, and every "add" element must carry both key and value attributes, or Load or
    ''' GetNamedItem(...).Value fails with an exception.
    ''' </summary>
    Sub Configuraciones()
        Dim thisAssembly As System.Reflection.Assembly  'The current assembly
        thisAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Archivo As String = thisAssembly.Location
        Dim Ruta As System.IO.FileInfo
        Dim carpeta As String
        carpeta = Archivo
        carpeta = System.IO.Path.GetDirectoryName(Archivo)
        Ruta = New System.IO.FileInfo(carpeta & "\ElriVo.xml")
        Dim objdoc As New XmlDocument
        objdoc.Load(Ruta.FullName)
        Dim xn As XmlNode
        For Each xn In objdoc.Item("configuration").Item("Usuario")
            If (xn.Name = "add") Then
                ' A key equal to the form name holds the window state: "1" maximizes, any other
                ' value gives a normal window.
                If (xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If (xn.Attributes.GetNamedItem("value").Value = "1") Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Colour entries hold a colour name passed to Color.FromName, for example key
                ' Name+"Color1" with value "Red" sets the top-left colour to red; a name that is
                ' not a known colour yields a colour with all ARGB parts zero.
                If (xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1") Then
                    TopLeftColor.Color = Drawing.Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If (xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2") Then
                    BottomRightColor.Color = Drawing.Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones in reverse: walks the same entries, writes the current window state
    ''' ("1" maximized, "0" otherwise) and the colour names held in Color1 and Color2, then saves
    ''' the file. Only keys already present are updated; none are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim thisAssembly As System.Reflection.Assembly  'The current assembly
        thisAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim Archivo As String = thisAssembly.Location
        Dim Ruta As System.IO.FileInfo
        Dim carpeta As String
        carpeta = Archivo
        carpeta = System.IO.Path.GetDirectoryName(Archivo)
        Ruta = New System.IO.FileInfo(carpeta & "\ElriVo.xml")
        Dim objdoc As New XmlDocument
        objdoc.Load(Ruta.FullName)
        Dim xn As XmlNode
        For Each xn In objdoc.Item("configuration").Item("Usuario")
            If (xn.Name = "add") Then
                If (xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString) Then
                    If WindowState = FormWindowState.Maximized Then
                        xn.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xn.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If (xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1") Then
                    xn.Attributes.GetNamedItem("value").Value = Color1
                End If
                If (xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2") Then
                    xn.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        objdoc.Save(Ruta.FullName)
    End Sub
#End Region
    ''' <summary>
    ''' Hooks Salir to the KeyPress of the form and of each of its direct child controls, so Esc in
    ''' any of them closes the form, and applies font size and foreground colour by control type.
    ''' Controls nested inside a container are not visited because the loop does not recurse.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim Funciones As New Funcion.Funcion
        ' Font sizes come from the shared settings TAMANO1 to TAMANO4, each enlarged by 0.25
        ' points.
        Dim TamanoLetra1 As Single = CDbl(TAMANO1) + 0.25
        Dim TamanoLetra2 As Single = CDbl(TAMANO2) + 0.25
        Dim TamanoLetra3 As Single = CDbl(TAMANO3) + 0.25
        Dim TamanoLetra4 As Single = CDbl(TAMANO4) + 0.25


        AddHandler elControl.KeyPress, AddressOf Salir
        Dim ctrls As System.Windows.Forms.Control
        For Each ctrls In elControl.Controls
            AddHandler ctrls.KeyPress, AddressOf Salir 'agrega todos los controles 
            ' Types are matched by the exact runtime type name, so a subclass with another name
            ' gets no styling. Input controls use size 1 and colour set 1; colour sets are split
            ' into red, green and blue bytes by Funciones before Color.FromArgb.
            If ctrls.GetType.Name = "TextBox" Or ctrls.GetType.Name = "RadioButton" Or ctrls.GetType.Name = "TxtConta" Or ctrls.GetType.Name = "ComboBox" Then
                ctrls.Font = New Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrls.ForeColor = Color.FromArgb(CType(Funciones.ColorRed(CONCOLOR1), Byte), CType(Funciones.ColorGreen(CONCOLOR1), Byte), CType(Funciones.ColorBlue(CONCOLOR1), Byte))

            End If
            ' Labels and group boxes use size 2 and colour set 2.
            If ctrls.GetType.Name = "Label" Or ctrls.GetType.Name = "GroupBox" Then
                ctrls.Font = New Font("Microsoft Sans Serif", TamanoLetra2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrls.ForeColor = Color.FromArgb(CType(Funciones.ColorRed(CONCOLOR2), Byte), CType(Funciones.ColorGreen(CONCOLOR2), Byte), CType(Funciones.ColorBlue(CONCOLOR2), Byte))

            End If
            ' Check boxes share the input font size but take colour set 4.
            If ctrls.GetType.Name = "CheckBox" Then
                ctrls.Font = New Font("Microsoft Sans Serif", TamanoLetra1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrls.ForeColor = Color.FromArgb(CType(Funciones.ColorRed(CONCOLOR4), Byte), CType(Funciones.ColorGreen(CONCOLOR4), Byte), CType(Funciones.ColorBlue(CONCOLOR4), Byte))
            End If
            ' Buttons and TxtMoneda controls use size 3 with colour set 3.
            If ctrls.GetType.Name = "Button" Then
                ctrls.Font = New Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrls.ForeColor = Color.FromArgb(CType(Funciones.ColorRed(CONCOLOR3), Byte), CType(Funciones.ColorGreen(CONCOLOR3), Byte), CType(Funciones.ColorBlue(CONCOLOR3), Byte))
            End If
            If ctrls.GetType.Name = "TxtMoneda" Then
                ctrls.Font = New Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrls.ForeColor = Color.FromArgb(CType(Funciones.ColorRed(CONCOLOR3), Byte), CType(Funciones.ColorGreen(CONCOLOR3), Byte), CType(Funciones.ColorBlue(CONCOLOR3), Byte))
            End If
            If ctrls.GetType.Name = "Combobox" Then
                ctrls.Font = New Font("Microsoft Sans Serif", TamanoLetra3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                ctrls.ForeColor = Color.FromArgb(CType(Funciones.ColorRed(CONCOLOR3), Byte), CType(Funciones.ColorGreen(CONCOLOR3), Byte), CType(Funciones.ColorBlue(CONCOLOR3), Byte))
            End If

        Next


    End Sub

    ''' <summary>
    ''' Shared KeyPress handler added by AsignarEventos: character 27 is Esc and closes the form;
    ''' every other key passes through untouched.
    ''' </summary>
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
#End Region
#Region "Mensajes"

    ''' <summary>
    ''' Shows a self-hiding popup with the given text. The string "0" is treated as nothing to
    ''' report, which is how the Validated handlers pass through results from descripcion_rango and
    ''' the date controls without showing an empty popup.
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
#End Region
#Region "Limpiar, Texto, Load"
    ''' <summary>
    ''' Returns the form to its initial state: empty range boxes and description labels, both dates
    ''' set to today, the second radio button selected and TInforme at 0, with focus on the first
    ''' branch box.
    ''' </summary>
    Public Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""

        Label18.Text = ""
        Label20.Text = ""
        Label30.Text = ""
        Label32.Text = ""

        ' ResetText clears the date control first so the following assignment of today's short
        ' date starts from an empty value.
        Fecha1.ResetText()
        Fecha2.ResetText()
        Fecha1.Text = Now.ToShortDateString
        Fecha2.Text = Now.ToShortDateString
        RadioButton2.Checked = True
        TInforme = 0
        TextBox1.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions and tooltips in code; the ampersand in each button caption makes the next
    ''' letter its Alt shortcut, so Alt+M shows the report and Alt+L clears the filters.
    ''' </summary>
    Public Sub texto()
        Label1.Text = "Desde Sucursal"
        Label2.Text = "Hasta Sucursal"
        Label3.Text = "Desde Fecha"
        Label4.Text = "Hasta Fecha"
        Label5.Text = "Desde Tarjeta"
        Label6.Text = "Desde Tarjeta"
        Label7.Text = "Desde O.F."
        Label8.Text = "Hasta O.F."
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(cmdMostrar, "Muestra el Informe")
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub

    ''' <summary>
    ''' Order matters: styling and Esc handlers are attached first, the inputs are cleared, captions
    ''' are set, and the saved window state and colours are applied last so they are not overwritten
    ''' by the earlier steps.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        Limpiar()
        texto()
        Configuraciones()
    End Sub

#End Region
#Region "Eventos y Metodos Utilizados"
    ''' <summary>
    ''' Opens the BuscarCodigo dialog for a table after storing the table and column names in shared
    ''' variables, and leaves the chosen key in Campo_clave_tablas. The key is reset to 0 first, so
    ''' cancelling the dialog leaves 0, and the lookups in the callers then run with key 0.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal ordenbusqueda As Long = 0)
        Dim resultado As parametros
        Dim otrabusqueda As New BuscarCodigo
        Dim funcionBusqueda As New Funcion.Funcion

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        DescripcionBus = nombre_campo_descripcion
        NumCodigoBus = nombre_campo_numcodigo
        NombretablaBus = nombre_tabla
        otrabusqueda.Text = nombre_tabla
        otrabusqueda.ShowDialog()

        ' Only an OK result copies CodBuscar from the dialog's result; the dialog is disposed in
        ' either case.
        If otrabusqueda.DialogResult = Windows.Forms.DialogResult.OK Then
            resultado = otrabusqueda.ResultadoBusqueda
            Campo_clave_tablas = resultado.CodBuscar
        End If
        otrabusqueda.Dispose()
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' Enter (13) moves to the next field in the chain TextBox1, TextBox2, Fecha1, Fecha2,
        ' TextBox3, TextBox4, cmdMostrar.
        If KeyAscii = 13 Then TextBox2.Focus()
        ' The asterisk opens the branch lookup, rebinds this box to the code of the chosen row and
        ' shows its description.
        If KeyAscii = 42 Then 'el 42 es el asterisco *sirve para buscar codigo en todas las tablas
            Dim ds As New DataSet

            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            ' A control property accepts only one binding, so the earlier binding on Text must be
            ' removed before adding a new one or Add throws.
            TextBox1.DataBindings.Clear()

            ds.Dispose()
            ds.Clear()

            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            ' Binds the Text to the NUMCODIGO column of the returned dataset's Table table, so the
            ' box shows the code of the selected row.
            TextBox1.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))

            Label18.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            ' Descripcion_Tabla returns "0" when there is no description, which the label shows as
            ' blank.
            If Label18.Text = "0" Then Label18.Text = ""
            ' Marks the key as handled so the asterisk itself is not typed into the box.
            e.Handled = True
        End If
        ' A NUL character is swallowed rather than inserted.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as TextBox1_KeyPress for the upper branch bound, with its description in Label30; Enter
    ''' moves on to the first date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Me.Fecha1.Focus()
        If KeyAscii = 42 Then 'el 42 es el asterisco *sirve para buscar codigo en todas las tablas
            Dim ds As New DataSet
            buscar_tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", 2)
            TextBox2.DataBindings.Clear()

            ds.Dispose()
            ds.Clear()

            ds = sentFuncion.DsRecorrerTabla("NUMSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            TextBox2.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))

            Label30.Text = sentFuncion.Descripcion_Tabla("DESSUCURSAL", "SUCURSAL", "CODSUCURSAL", Campo_clave_tablas, EmpCodigo)
            If Label30.Text = "0" Then Label30.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves to the second date; the asterisk shows the date control's own Mensaje text
    ''' through the popup.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then Me.Fecha2.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha1.Mensaje)
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox3.Focus()
        If KeyAscii = 42 Then Mensaje(Fecha2.Mensaje)
    End Sub

    ''' <summary>
    ''' Card range start: Enter moves to TextBox6 and the asterisk runs the lookup on TIPOTARJETA,
    ''' filling TextBox5 and Label20 in the same way as the branch boxes.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox6.Focus()
        If KeyAscii = 42 Then 'el 42 es el asterisco *sirve para buscar codigo en todas las tablas
            Dim ds As New DataSet
            buscar_tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", 2)
            TextBox5.DataBindings.Clear()

            ds.Dispose()
            ds.Clear()

            ds = sentFuncion.DsRecorrerTabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", Campo_clave_tablas, EmpCodigo)
            TextBox5.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))

            Label20.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", Campo_clave_tablas, EmpCodigo)
            If Label20.Text = "0" Then Label20.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Card range end: Enter goes straight to the Mostrar button and the asterisk fills TextBox6
    ''' and Label32 from the card lookup.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 42 Then 'el 42 es el asterisco *sirve para buscar codigo en todas las tablas
            Dim ds As New DataSet
            buscar_tabla("TIPOTARJETA", "DESTARJETA", "CODTARJETA", "NUMTIPOTARJE", 2)
            TextBox6.DataBindings.Clear()

            ds.Dispose()
            ds.Clear()

            ds = sentFuncion.DsRecorrerTabla("NUMTIPOTARJE", "TIPOTARJETA", "CODTARJETA", Campo_clave_tablas, EmpCodigo)
            TextBox6.DataBindings.Add(New Binding("Text", ds, "Table.NUMCODIGO"))

            Label32.Text = sentFuncion.Descripcion_Tabla("DESTARJETA", "TIPOTARJETA", "CODTARJETA", Campo_clave_tablas, EmpCodigo)
            If Label32.Text = "0" Then Label32.Text = ""
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys give a second navigation cycle: Up from the first branch box wraps to TextBox6,
    ''' Down moves to TextBox2.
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

    ''' <summary>
    ''' Down leaves the dates for the production order boxes, matching the Enter chain.
    ''' </summary>
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
            Case Keys.Down
                TextBox3.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' The card boxes form their own loop: Up from TextBox5 returns to the second date, and Down
    ''' from TextBox6 wraps to TextBox1.
    ''' </summary>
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

    ''' <summary>
    ''' After the branch code is accepted, descripcion_rango is given the text box, its description
    ''' label and the code, table and description columns; its returned text goes to Mensaje, where
    ''' "0" shows nothing.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox1, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    Private Sub TextBoX2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox2, Label30, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub

    ''' <summary>
    ''' The date controls produce their own message text; Mensaje ignores it when it is "0".
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje)
    End Sub
    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox5, Label20, "NUMTIPOTARJE", "TIPOTARJETA", "DESTARJETA", EmpCodigo))
    End Sub

    Private Sub TextBoX6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        Mensaje(sentFuncion.descripcion_rango(TextBox6, Label32, "NUMTIPOTARJE", "TIPOTARJETA", "DESTARJETA", EmpCodigo))
    End Sub
    ''' <summary>
    ''' The report runs only when every range passes Validaciones; ArmarCondicion1 runs immediately
    ''' before infControlIngreso so Condiciones reflects the inputs as they stand at the moment of
    ''' the click.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() = True Then
            ArmarCondicion1()
            infControlIngreso()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Fills the three per-source strings condicionesCobranza, condicionesPendiente and
    ''' condicionesContado, each as a run of "AND ..." fragments.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            condicionesCobranza = condicionesCobranza & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim & "' "
            condicionesPendiente = condicionesPendiente & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim & "' "
            condicionesContado = condicionesContado & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            condicionesCobranza = condicionesCobranza & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim & "' "
            condicionesPendiente = condicionesPendiente & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim & "' "
            condicionesContado = condicionesContado & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim & "' "
        End If

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
            condicionesCobranza = condicionesCobranza & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim & "' AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim & "' "
            condicionesPendiente = condicionesPendiente & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim & "' AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim & "' "
            condicionesContado = condicionesContado & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim & "' AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim & "' "
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
            condicionesCobranza = condicionesCobranza & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim & "' "
            condicionesPendiente = condicionesPendiente & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim & "' "
            condicionesContado = condicionesContado & "AND VE.NUMVENDEDOR >= '" & TextBox5.Text.Trim & "' "
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
            condicionesCobranza = condicionesCobranza & "AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim & "' "
            condicionesPendiente = condicionesPendiente & "AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim & "' "
            condicionesContado = condicionesContado & "AND VE.NUMVENDEDOR <= '" & TextBox6.Text.Trim & "' "
        End If

        ' Dates filter collections on C.FECHACOBRO and cash sales on V.FECHAVENTA; the pending
        ' string receives no date condition.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicionesCobranza = condicionesCobranza & "AND C.FECHACOBRO BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesContado = condicionesContado & "AND V.FECHAVENTA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionesCobranza = condicionesCobranza & "AND C.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
            condicionesContado = condicionesContado & "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionesCobranza = condicionesCobranza & "AND C.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
            condicionesContado = condicionesContado & "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds Condiciones from scratch as a chain of fragments each starting with "AND ", so it
    ''' can be appended after an existing WHERE clause. For each pair, both ends give a closed
    ''' range, one end gives a single bound and two empty boxes add nothing.
    ''' </summary>
    Private Sub ArmarCondicion1()
        condicionesCobranza = ""
        condicionesPendiente = ""
        condicionesContado = ""
        Condiciones = ""
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            ' Single quotes are doubled before the value is placed between quotes, for example a
            ' code O'B becomes 'O''B'. With TextBox1 "01" and TextBox2 empty the next branch adds
            ' "AND S.NUMSUCURSAL >= '01' ".
            Condiciones = Condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length = 0 Then
            Condiciones = Condiciones & "AND S.NUMSUCURSAL >= '" & TextBox1.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & "AND S.NUMSUCURSAL <= '" & TextBox2.Text.Trim.Replace("'", "''") & "' "
        End If

        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length <> 0 Then
        End If
        If TextBox5.Text.Trim.Length <> 0 And TextBox6.Text.Trim.Length = 0 Then
        End If
        If TextBox5.Text.Trim.Length = 0 And TextBox6.Text.Trim.Length <> 0 Then
        End If

        ' Dates are inserted as the controls' FechaCadena text inside CAST(... AS DATETIME),
        ' filtering on C.FECHACOMPRA; an empty FechaCadena means that end is open.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            Condiciones = Condiciones & "AND C.FECHACOMPRA BETWEEN CAST('" & Fecha1.FechaCadena & "' AS DATETIME) AND CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            Condiciones = Condiciones & "AND C.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & "'AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            Condiciones = Condiciones & "AND C.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & "' AS DATETIME) "
        End If
        'ORDEN_FABRICACION-----
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            ' Production order numbers are compared as quoted text against CD.ORDENFABRICACION, in
            ' the same one-end or two-end pattern as the branch range.
            Condiciones = Condiciones & "AND  CD.ORDENFABRICACION >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' AND CD.ORDENFABRICACION <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length = 0 Then
            Condiciones = Condiciones & "AND CD.ORDENFABRICACION >= '" & TextBox3.Text.Trim.Replace("'", "''") & "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length <> 0 Then
            Condiciones = Condiciones & "AND CD.ORDENFABRICACION <= '" & TextBox4.Text.Trim.Replace("'", "''") & "' "
        End If
    End Sub

    ''' <summary>
    ''' Checks every range whose two ends are both filled; the first inverted range shows a popup,
    ''' moves focus to its "hasta" field and returns False, and True means all ranges are in order
    ''' or open. Branch, card and order codes are compared as strings, not as numbers.
    ''' </summary>
    Function Validaciones() As Boolean
        If TextBox1.Text.Trim.Length <> 0 And TextBox2.Text.Trim.Length <> 0 Then
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' FechaCadena only decides whether a date is set; the comparison itself converts the
            ' Text of each control with CDate.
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
        If TextBox3.Text.Trim.Length <> 0 And TextBox4.Text.Trim.Length <> 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Order number boxes sit between the second date and the Mostrar button in the arrow-key
    ''' order.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
            Case Keys.Down
                TextBox4.Focus()
        End Select
    End Sub

    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                cmdMostrar.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Order numbers have no asterisk lookup; Enter only advances and a NUL character is swallowed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then TextBox4.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii = 13 Then cmdMostrar.Focus()
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' descripcion_rango requires a label, so a throwaway one is passed because the order number
    ''' has no description label on the form. The table argument is a join of COMPRASDETALLE with
    ''' COMPRAS on CODCOMPRA, and ORDENFABRICACION serves as both code and description column.
    ''' </summary>
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        Dim Label As New Label
        Mensaje(sentFuncion.descripcion_rango(TextBox3, Label, "ORDENFABRICACION", "COMPRASDETALLE INNER JOIN COMPRAS ON COMPRAS.CODCOMPRA = COMPRASDETALLE.CODCOMPRA ", "ORDENFABRICACION", EmpCodigo))
    End Sub

    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Dim Label As New Label
        Mensaje(sentFuncion.descripcion_rango(TextBox4, Label, "ORDENFABRICACION", "COMPRASDETALLE INNER JOIN COMPRAS ON COMPRAS.CODCOMPRA = COMPRASDETALLE.CODCOMPRA ", "ORDENFABRICACION", EmpCodigo))
    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub Fecha2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.TextChanged

    End Sub
#End Region

End Class
End Namespace

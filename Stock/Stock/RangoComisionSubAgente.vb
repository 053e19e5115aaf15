' A filter form for a sub-agent commission report. It collects a branch range, a provider range,
' purchase and grade-date ranges, amount limits and a payment status, and checks them in
' Validaciones. ArmarCondicion then turns them into three SQL fragments held in the fields
' condicion, condicioncompra and condicioncobro. infRangoComisionSubAgente passes those fragments
' to informe to fill a Crystal report, and InformeExcel passes them to informe to fill an Excel
' sheet, so ArmarCondicion must run before either one. Key handlers move focus between fields and
' open lookups. Window state and gradient colours are read from ElriVo.xml on load and written
' back on close.
Imports System.Xml
Imports System.IO
Imports WinPopup.WinPopup
Imports Stock.Principal
Imports Stock.MdBuscador

Namespace Stock
Partial Public Class RangoComisionSubAgente

    '*****************************************************************************************************'
    'DIM varias
    Dim condicion, condicioncompra, condicioncobro, Color1, Color2 As String
    Dim tipo As Long
    Dim candecimales As Integer
    ''' <summary>
    ''' Holds the DataSet from the most recent Excel export. InformeExcel replaces it on each
    ''' export, and CreaObjetoExcel reads it.
    ''' </summary>
    Dim ds As New DataSet
    '*****************************************************************************************************'

    '*****************************************************************************************************'
    ' Funcion encargada de colocar el color a la pantalla
    '*****************************************************************************************************'
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Forces a repaint so OnPaintBackground redraws the gradient with the newly picked
        ' colours.
        Me.Refresh()

        ' Color1 and Color2 are only assigned here and are what _Closing saves. A colour name, or
        ' a hex ARGB value for a custom colour, is stored so Configuraciones can rebuild it.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor to BottomRightColor.
    ''' This replaces the default background fill, because the base method is not called.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, for example
            ' while the form is minimized. The empty Catch then skips painting for that pass.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            ' b stays Nothing if the constructor threw, so it is disposed only when it was
            ' actually created.
            If Not b Is Nothing Then b.Dispose()
        End Try
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion para configurar la pantalla al tamaño actual
    '*****************************************************************************************************'
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' A gradient is computed from the client rectangle, so it must be redrawn whenever the
        ' size changes; otherwise the old gradient would be stretched or left partly unpainted.
        Me.Refresh()
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que lee las ultimas configuraciones del Usuario
    '*****************************************************************************************************'
    Private Sub Configuraciones()
        ' Settings live in ElriVo.xml beside the executing assembly. XmlDocument.Load throws if
        ' that file is missing.
        Dim Ruta_ As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Str As String = Ruta_.Location()
        Dim name = Str
        ' Keeps only the folder of the assembly path, so the settings file is looked up next to
        ' the executable.
        name = System.IO.Path.GetDirectoryName(Str)
        Dim dir As New IO.FileInfo( _
           name & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(dir.FullName)
        ' Walks the children of configuration/Usuario. Each add element that is examined must
        ' carry both key and value attributes, because GetNamedItem(...).Value is read without a
        ' null check.
        For Each Nodo As XmlNode In xmlDoc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                ' The entry whose key equals the form's Name holds the window state. If no such
                ' entry exists, the form keeps its designer state.
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' "1" means maximized. Any other value, including "0", restores the normal
                    ' state.
                    If Nodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Keys built as Name + "Color1" and Name + "Color2" hold the gradient ends. AColor
                ' turns the stored name or hex text back into a Color.
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(Nodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que guarda las configuraciones para reiniciar la pantalla
    '*****************************************************************************************************'
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Mirror of Configuraciones. It finds the same keys in ElriVo.xml, overwrites their values
        ' with the current window state and colours, and saves the file. Keys that are not already
        ' present are not created, so a form without entries persists nothing.
        Dim Ruta_ As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly
        Dim Str As String = Ruta_.Location()
        Dim result As String = Str
        result = System.IO.Path.GetDirectoryName(Str)
        Dim dir As New IO.FileInfo( _
           result & "\ElriVo.xml")
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.Load(dir.FullName)
        For Each Nodo As XmlNode In xmlDoc("configuration")("Usuario")
            If Nodo.Name = "add" Then
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If Me.WindowState = FormWindowState.Maximized Then
                        ' Writes the same "1"/"0" convention that Configuraciones reads back.
                        Nodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        Nodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If Nodo.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    Nodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back in place, so every other form's entries are preserved
        ' unchanged.
        xmlDoc.Save(dir.FullName)
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que se utiliza para salir de la pantalla
    '*****************************************************************************************************'
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Escape. This handler is attached to the form's KeyPress in Texto,
        ' not through Handles.
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If KeyAscii = 27 Then
            Me.Close()
        End If
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que limpia los controles
    '*****************************************************************************************************'
    Private Sub Limpiar()
        ' Empties every filter, clears the lookup description labels and resets dates and status
        ' radios to their defaults. It runs on load and from the Limpiar button.
        TextBox3.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        Label10.Text = ""
        Label31.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        ' Default status selection: RadioButton5 and RadioButton8 checked, all others cleared.
        ' ArmarCondicion adds no status clause for RadioButton5.
        RadioButton1.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        RadioButton5.Checked = True
        RadioButton6.Checked = False
        RadioButton7.Checked = False
        RadioButton8.Checked = True
        ' Sets the start date to the first day of the current month. Str() puts a leading space
        ' before positive numbers, so LTrim removes it, and months below 10 are padded; month 3
        ' becomes "03", giving "01/03/" followed by the year.
        Fecha1.Text = "01/" + IIf(Now.Month < 10, "0" & LTrim(Str(Now.Month)), LTrim(Str(Now.Month))) + "/" + LTrim(Str(Now.Year))
        Fecha2.Text = Now.ToShortDateString
        Fecha3.ResetText()
        Fecha4.ResetText()
        Fecha4.Text = Now.ToShortDateString
        ' Clears the shared lookup result so a key left over from an earlier search is not
        ' mistaken for a new selection.
        CAMPO_CLAVE_TABLAS = 0
        ' Places the cursor in the first branch field, where the key-handler focus chain begins.
        TextBox9.Focus()
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que traduce puros labels y controles menores
    '*****************************************************************************************************'
    Private Sub Texto()
        ' Sets captions, tool tips and amount precision, and attaches the Escape handler. It runs
        ' once from _Load, so the handler is added only once.
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        Label5.Text = "Importe Millón"
        Label6.Text = "Importe Plus"
        Label7.Text = "Descripción Importe"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        ' Both amount boxes use the shared decimal count, so the report limits round the same way
        ' as stored amounts.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' Registered at run time rather than with Handles; running Texto again would attach Salir
        ' a second time.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion para Establecer eventos del Sistema y Traducir el Sistema
    '*****************************************************************************************************'
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: captions first, then default values from Limpiar, then event wiring
        ' through AsignarEventos. Configuraciones runs last so the saved window state and colours
        ' override the designer defaults.
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que esta atada al boton Mostrar
    '*****************************************************************************************************'
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The report is built only when validation passes. ArmarCondicion must run before
        ' infRangoComisionSubAgente, which reads the condition fields it fills.
        If Validaciones() Then
            ArmarCondicion()
            infRangoComisionSubAgente()
        End If
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que esta atada al boton Limpiar
    '*****************************************************************************************************'
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que permite Filtrar las teclas presionadas en la caja de texto 3
    '*****************************************************************************************************'
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        ' Keeps only characters found in StringCadena. Any other key is set to 0 and then
        ' swallowed by e.Handled, so Enter only moves focus if StringCadena contains carriage
        ' return.
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        ' Enter moves to TextBox5, the first provider field, which differs from the Down-arrow
        ' path that goes back to TextBox9.
        If KeyAscii = 13 Then
            TextBox5.Focus()
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que permite Filtrar las teclas presionadas en la caja de texto 9
    '*****************************************************************************************************'
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii = 13 Then
            TextBox10.Focus()
        End If
        ' An asterisk, if StringCadena allows it, opens the branch lookup over SUCURSAL instead of
        ' being typed.
        If KeyAscii = 42 Then
            Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Buscar_Tabla leaves "0" in CAMPO_CLAVE_TABLAS when nothing is picked. Otherwise the
            ' chosen key goes into Tag, the branch number into Text and its description into
            ' Label18.
            If CAMPO_CLAVE_TABLAS <> "0" Then
                TextBox9.Tag = CAMPO_CLAVE_TABLAS
                TextBox9.Text = CAMPO_NUMERO_TABLAS
                Label18.Text = CAMPO_DESCRIPCION_TABLAS
            End If
            ' Zeroing here makes the asterisk itself handled, so it never appears in the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que permite Filtrar las teclas presionadas en la caja de texto 10
    '*****************************************************************************************************'
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        ' Same filter and lookup as TextBox9, applied to the upper end of the branch range. Enter
        ' and '*' are acted on only inside the Else, that is, only when StringCadena accepts the
        ' character.
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha1.Focus()
            End If
            If KeyAscii = 42 Then
                Call Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If CAMPO_CLAVE_TABLAS <> "0" Then
                    TextBox10.Tag = CAMPO_CLAVE_TABLAS
                    TextBox10.Text = CAMPO_NUMERO_TABLAS
                    Label20.Text = CAMPO_DESCRIPCION_TABLAS
                End If
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que permite Filtrar las teclas presionadas en la caja de texto fecha1
    '*****************************************************************************************************'
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        ' Date boxes have no character filter. Enter moves to Fecha2, and '*' shows the control's
        ' own Mensaje text; neither key is marked handled.
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If KeyAscii = 13 Then
            Fecha2.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Me.Fecha1.Mensaje)
        End If
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que permite Filtrar las teclas presionadas en la caja de texto fecha2
    '*****************************************************************************************************'
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If KeyAscii = 13 Then
            TxtMoneda1.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Me.Fecha2.Mensaje)
        End If
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que permite Filtrar las teclas presionadas en la caja de texto Txtmoneda1
    '*****************************************************************************************************'
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        ' Enter moves along the amount fields to TextBox3; other keys are left to the currency
        ' control.
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If KeyAscii = 13 Then
            TxtMoneda2.Focus()
        End If
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que permite Filtrar las teclas presionadas en la caja de texto Txtmoneda2
    '*****************************************************************************************************'
    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If KeyAscii = 13 Then
            TextBox3.Focus()
        End If
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion para colocar las Flechas de Arriba/Abajo como TAb
    '*****************************************************************************************************'
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        ' The arrow keys walk a ring: TextBox9, TextBox10, Fecha1, Fecha2, TxtMoneda1, TxtMoneda2,
        ' TextBox3 and back to TextBox9. Up reverses the direction, and Handled stops the
        ' control's own arrow behaviour.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion para colocar las Flechas de Arriba/Abajo como TAb
    '*****************************************************************************************************'
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion para colocar las Flechas de Arriba/Abajo como TAb
    '*****************************************************************************************************'
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion para colocar las Flechas de Arriba/Abajo como TAb
    '*****************************************************************************************************'
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion para colocar las Flechas de Arriba/Abajo como TAb
    '*****************************************************************************************************'
    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion para colocar las Flechas de Arriba/Abajo como TAb
    '*****************************************************************************************************'
    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion para colocar las Flechas de Arriba/Abajo como TAb
    '*****************************************************************************************************'
    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        ' Down from TextBox3 closes the ring at TextBox9; the provider and grade-date fields are
        ' reached by Enter, not by this ring.
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que Valida las cajas de texto de acuerdo a los requerimientos del Sistema
    '*****************************************************************************************************'
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        ' descripcion_rango receives the box, the label for the description, the number column,
        ' the table, the description expression and the company code. Whatever string it returns
        ' is passed to Mensaje.
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Stock.Principal.EmpCodigo))
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que Valida las cajas de texto de acuerdo a los requerimientos del Sistema
    '*****************************************************************************************************'
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", Stock.Principal.EmpCodigo))
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que Valida las cajas de texto de acuerdo a los requerimientos del Sistema
    '*****************************************************************************************************'
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows whatever message the date control has produced for its current text.
        Mensaje(Me.Fecha1.Mensaje)
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que Valida las cajas de texto de acuerdo a los requerimientos del Sistema
    '*****************************************************************************************************'
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Me.Fecha2.Mensaje)
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que sirve para validar antes de Mostrar el Informe
    '''' <summary>
    ''' valida la pantalla en general antes de mostrar
    ''' </summary>
    ''' <returns> boolean</returns>
    '''<remarks></remarks>
    '*****************************************************************************************************'
    Public Function Validaciones() As Boolean
        ' Range ends are checked only when both are filled. The Text values are compared as
        ' strings, and each failure reports, moves focus to the upper box and returns at once.
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox10.Focus()
                Return False
            End If
        End If
        ' Provider range: TextBox5 is the lower end and TextBox4 the upper end, the reverse of
        ' their numbering.
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If
        ' Dates are compared through FechaDate, not through their text, and only when both boxes
        ' hold a date.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor")
                Fecha2.Focus()
                Return False
            End If
        End If
        ' Fecha3 and Fecha4 are not compared here, so the grade-date range reaches ArmarCondicion
        ' unchecked.
        Return True
    End Function
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que arma condicion para luego pasarlo al informe
    '''' <summary>
    ''' Arma la condicion para luego pasar al multireporte
    ''' </summary>
    ''' <remarks></remarks>
    '*****************************************************************************************************'
    Private Sub ArmarCondicion()
        ' All three fragments are reset, so each call rebuilds them from the current controls
        ' only. Every clause starts with AND, so the caller can append it after its own WHERE.
        condicion = ""
        condicioncompra = ""
        condicioncobro = ""
        ' Each range yields one of three shapes. With both ends filled it yields >= and <=, with
        ' only the start >=, with only the end <=, and with neither nothing. For example, TextBox9
        ' "3" with TextBox10 empty gives "AND S.NUMSUCURSAL >= '3'". Single quotes are doubled by
        ' Replace before embedding.
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicioncompra = condicioncompra & "AND S.NUMSUCURSAL >= '" & Replace(TextBox9.Text, "'", "''") & "' AND S.NUMSUCURSAL <= '" & Replace(TextBox10.Text, "'", "''") & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicioncompra = condicioncompra & "AND S.NUMSUCURSAL >= '" & Replace(TextBox9.Text, "'", "''") & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicioncompra = condicioncompra & "AND S.NUMSUCURSAL <= '" & Replace(TextBox10.Text, "'", "''") & "' "
        End If

        ' Provider bounds use TextBox5 as the lower end and TextBox4 as the upper end, the same
        ' pairing that Validaciones checks.
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicioncompra = condicioncompra & "AND P.NUMPROVEEDOR >= '" & Replace(TextBox5.Text, "'", "''") & "' AND P.NUMPROVEEDOR <= '" & Replace(TextBox4.Text, "'", "''") & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicioncompra = condicioncompra & "AND P.NUMPROVEEDOR >= '" & Replace(TextBox5.Text, "'", "''") & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicioncompra = condicioncompra & "AND P.NUMPROVEEDOR <= '" & Replace(TextBox4.Text, "'", "''") & "' "
        End If

        ' Start dates are cast at 00:00:00 and end dates at 23:59:59, so purchases made at any
        ' time on the last day fall inside the range.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicioncompra = condicioncompra & "AND CO.FECHACOMPRA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicioncompra = condicioncompra & "AND CO.FECHACOMPRA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicioncompra = condicioncompra & "AND CO.FECHACOMPRA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        ' The same date bounds are applied to FECHACOBRO in a separate fragment, so informe can
        ' filter collections independently of purchases.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicioncobro = condicioncobro & "AND CO.FECHACOBRO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicioncobro = condicioncobro & "AND CO.FECHACOBRO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicioncobro = condicioncobro & "AND CO.FECHACOBRO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        ' The grade-date bounds join each date with the text of textbox20 or textbox21 after a
        ' space, so the time shown in those controls becomes part of the bound.
        Dim StrFechaGradoFecha3 As String = Fecha3.FechaCadena + " " + textbox20.Text
        Dim StrFechaGradoFecha4 As String = Fecha4.FechaCadena + " " + textbox21.Text
        ' BETWEEN is inclusive at both ends, so rows exactly at either date-time are kept.
        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            condicioncompra = condicioncompra & " AND CO.FECGRA BETWEEN CAST('" & StrFechaGradoFecha3 & "' AS DATETIME ) AND CAST('" & StrFechaGradoFecha4 & "' AS DATETIME ) "
        End If
        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena = "" Then
            condicioncompra += " AND  CO.FECGRA  >= CAST('" & StrFechaGradoFecha3 & "' AS DATETIME ) "
        End If
        If Fecha3.FechaCadena = "" And Fecha4.FechaCadena <> "" Then
            condicioncompra += " AND CO.FECGRA   <= CAST('" & StrFechaGradoFecha4 & "' AS DATETIME ) "
        End If

        ' Status filter. RadioButton1 selects CODSECUENCIA = 0, and RadioButton6, 9 or 2 chooses
        ' whether ESTADO, ESTADOGIROS or ESTADOMINI must be 1. Only the first matching pair in the
        ' chain adds a clause.
        If RadioButton1.Checked = True And RadioButton6.Checked = True Then 'Autorizado/No Pagado'
            condicion += " AND CD.ESTADO = 1 AND CD.CODSECUENCIA = 0 "
        ElseIf RadioButton1.Checked = True And RadioButton9.Checked = True Then 'Autorizado/No Pagado'
            condicion += " AND CD.ESTADOGIROS = 1 AND CD.CODSECUENCIA = 0 "
        ElseIf RadioButton1.Checked = True And RadioButton2.Checked = True Then 'Autorizado/No Pagado'
            condicion += " AND CD.ESTADOMINI = 1 AND CD.CODSECUENCIA = 0 "
        End If

        ' Same column choice as above, but RadioButton3 requires CODSECUENCIA greater than 0.
        If RadioButton3.Checked = True And RadioButton6.Checked = True Then 'Autorizado/Pagado'
            condicion += " AND CD.ESTADO = 1 AND CD.CODSECUENCIA > 0 "
        ElseIf RadioButton3.Checked = True And RadioButton9.Checked = True Then
            condicion += " AND CD.ESTADOGIROS = 1 AND CD.CODSECUENCIA > 0 "
        ElseIf RadioButton3.Checked = True And RadioButton2.Checked = True Then
            condicion += " AND CD.ESTADOMINI = 1 AND CD.CODSECUENCIA > 0 "
        End If

        ' RadioButton4 requires all three status columns to be 0 at once.
        If RadioButton4.Checked = True Then
            'No Autorizado'
            condicion += " AND CD.ESTADO = 0 AND CD.ESTADOGIROS = 0 AND CD.ESTADOMINI = 0 "
        End If
        ' With RadioButton8, any one of the three status columns being 1 is enough, combined with
        ' the sequence test from RadioButton1 or RadioButton3.
        If RadioButton8.Checked = True And RadioButton1.Checked = True Then
            condicion += " AND CD.CODSECUENCIA = 0 " + " AND (" & "CD.ESTADO = 1" + " OR " + "CD.ESTADOGIROS = 1" + " OR " + "CD.ESTADOMINI = 1" + ")"
        End If
        If RadioButton8.Checked = True And RadioButton3.Checked = True Then
            condicion += "  AND CD.CODSECUENCIA > 0" + " AND (" & "CD.ESTADO = 1" + " OR " + "CD.ESTADOGIROS = 1" + " OR " + "CD.ESTADOMINI = 1" + ")"
        End If
        ' Keeps only outer rows whose P.NUMEROTOL has purchases in family '500' paid with payment
        ' type 10. The subquery also applies condicioncompra, so the branch, provider and date
        ' filters must already be built above. A SUM over no rows is NULL, and NULL > 0 is not
        ' true, so such rows drop out.
        If RadioButton6.Checked = True Then
            condicion += " and " &
                " (SELECT SUM(TOTALCOMPRA) " &
                "FROM COMPRAS CO INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = CO.CODCOMPRA INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA" &
                " INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CD.CODPRODUCTO" &
                " INNER JOIN FAMILIA F ON F.CODFAMILIA = PRO.CODFAMILIA" &
                " WHERE CO.NUMEROTOL = P.NUMEROTOL " &
                " AND CO.NUMEROTOL <> '' AND F.NUMFAMILIA = '500' AND CF.CODTIPOPAGO = 10  " +
                condicioncompra & " ) > 0  "
        End If
        If RadioButton9.Checked = True Then
            condicion += " and " &
                " (SELECT SUM(TOTALCOMPRA) " &
                "FROM COMPRAS CO INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = CO.CODCOMPRA INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA" &
                " INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CD.CODPRODUCTO" &
                " INNER JOIN FAMILIA F ON F.CODFAMILIA = PRO.CODFAMILIA" &
                " WHERE CO.NUMEROTOL = P.NUMEROTOL " &
                " AND CO.NUMEROTOL <> '' AND F.NUMFAMILIA = '500' AND CF.CODTIPOPAGO = 24  " +
                condicioncompra & " ) > 0  "
            ' RadioButton9 uses payment type 24 and, in addition, requires a non-zero P.CELGIRO.
            condicion += " AND ISNULL(P.CELGIRO,0) <> '0' "
        End If
        If RadioButton2.Checked = True Then
            condicion += " and " &
                " (SELECT SUM(TOTALCOMPRA) " &
                "FROM COMPRAS CO INNER JOIN SUCURSAL S ON CO.CODSUCURSAL = S.CODSUCURSAL INNER JOIN COMPRASDETALLE CD ON CD.CODCOMPRA = CO.CODCOMPRA INNER JOIN COMPRASFORMAPAGO CF ON CF.CODCOMPRA = CO.CODCOMPRA" &
                " INNER JOIN PRODUCTOS PRO ON PRO.CODPRODUCTO = CD.CODPRODUCTO" &
                " INNER JOIN FAMILIA F ON F.CODFAMILIA = PRO.CODFAMILIA" &
                " WHERE CO.NUMEROTOL = P.NUMEROTOL " &
                " AND CO.NUMEROTOL <> '' AND F.NUMFAMILIA = '500' AND CF.CODTIPOPAGO = 38  " +
                condicioncompra & " ) > 0  "
            ' RadioButton2 uses payment type 38 and, in addition, requires a non-zero P.CELMINI.
            condicion += " AND ISNULL(P.CELMINI,0) <> '0' "
        End If
        ' RadioButton7 accepts either of payment types 2 and 16 in the same subquery, with no
        ' extra phone-column test.
        If RadioButton7.Checked = True Then
            condicion += " and (" & _
                "SELECT SUM(TOTALCOMPRA) FROM COMPRAS CO INNER JOIN SUCURSAL S " & _
                "ON CO.CODSUCURSAL = S.CODSUCURSAL INNER JOIN COMPRASDETALLE CD " & _
                "ON CD.CODCOMPRA = CO.CODCOMPRA INNER JOIN COMPRASFORMAPAGO CF " & _
                "ON CF.CODCOMPRA = CO.CODCOMPRA INNER JOIN PRODUCTOS PRO " & _
                "ON PRO.CODPRODUCTO = CD.CODPRODUCTO INNER JOIN FAMILIA F ON F.CODFAMILIA = PRO.CODFAMILIA" & _
                " WHERE CO.NUMEROTOL = P.NUMEROTOL" & _
                " AND CO.NUMEROTOL <> '' AND F.NUMFAMILIA = '500' AND CF.CODTIPOPAGO IN (2,16)  " + _
                condicioncompra & "  ) > 0  "
        End If

        ' Val keeps only the leading numeric part, so "12abc" becomes 12 and non-numeric text
        ' becomes 0. The result is embedded as a quoted value.
        If TextBox1.Text <> "" Then
            condicion += " AND CD.CODOPERACION = '" & Val(TextBox1.Text) & "' "
        End If
        If TextBox2.Text <> "" Then
            condicion += " AND CD.CODSECUENCIA = '" & Val(TextBox2.Text) & "' "
        End If
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que muestra el informe en pantalla
    '''' <summary>
    ''' Muestra el informe en pantalla
    ''' </summary>
    ''' <remarks></remarks>
    '*****************************************************************************************************'
    Private Sub infRangoComisionSubAgente()
        ' A new viewer is created on every call. Ver and Reporte are assigned here but declared
        ' outside this form.
        Ver = New VerInformes
        Dim WHERE As String
        ' Reduces the payment-type radio choice to a code passed to informe. RadioButton6 gives 1,
        ' 9 gives 2, 2 gives 3, 7 gives 4, and anything else gives 0, checked in that order.
        If RadioButton6.Checked = True Then
            WHERE = "1"
        ElseIf RadioButton9.Checked = True Then
            WHERE = "2"
        ElseIf RadioButton2.Checked = True Then
            WHERE = "3"
        ElseIf RadioButton7.Checked = True Then
            WHERE = "4"
        Else : WHERE = "0"
        End If
        Reporte = New Reportes.infRangoComisionSubAgente
        ' informe receives the raw range texts and labels for display together with the three
        ' condition fragments, the amount limits, the description and the code, and returns the
        ' DataSet that feeds the report.
        reporte.SetDataSource(informe.infRangoComisionSubAgente(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, condicioncompra, condicioncobro, WHERE))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        ' Show is non-modal, so this form stays usable and each click opens another viewer.
        Ver.Show()
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que Valida las cajas de texto de acuerdo a los requerimientos del Sistema
    '''' <summary>
    ''' VAlida el Textbox5
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    '*****************************************************************************************************'
    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' Looks up provider names as "APELLIDO, NOMBRE" for the typed number and places the result
        ' in Label10.
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", Stock.Principal.EmpCodigo))
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que Valida las cajas de texto de acuerdo a los requerimientos del Sistema
    '*****************************************************************************************************'
    Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label31, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", Stock.Principal.EmpCodigo))
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion para colocar las Flechas de Arriba/Abajo como TAb
    '*****************************************************************************************************'
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        ' Up and Down from the provider fields lead to TextBox3 and the grade dates, outside the
        ' main branch-date ring.
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion para colocar las Flechas de Arriba/Abajo como TAb
    '*****************************************************************************************************'
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha3.Focus()
                e.Handled = True
        End Select
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que permite Filtrar las teclas presionadas en la caja de Texto5
    '*****************************************************************************************************'
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        ' The filter is the same as for the branch boxes, but the '*' test sits outside the Else.
        ' The result is the same, because a rejected asterisk has already been set to 0.
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                TextBox4.Focus()
            End If
        End If
        ' The provider lookup also shows RUC and NUMEROTOL columns. The chosen key, number and
        ' name fill Tag, Text and Label10.
        If KeyAscii = 42 Then
            Call Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")
            If CAMPO_CLAVE_TABLAS <> 0 Then
                TextBox5.Tag = CAMPO_CLAVE_TABLAS
                TextBox5.Text = CAMPO_NUMERO_TABLAS
                Label10.Text = CAMPO_DESCRIPCION_TABLAS
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que permite Filtrar las teclas presionadas en la caja de Texto4
    '*****************************************************************************************************'
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If InStr(StringCadena, Chr(KeyAscii)) = 0 Then
            KeyAscii = 0
        Else
            If KeyAscii = 13 Then
                Fecha3.Focus()
            End If
        End If
        If KeyAscii = 42 Then
            Call Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")
            If CAMPO_CLAVE_TABLAS <> 0 Then
                TextBox4.Tag = CAMPO_CLAVE_TABLAS
                TextBox4.Text = CAMPO_NUMERO_TABLAS
                Label31.Text = CAMPO_DESCRIPCION_TABLAS
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    '*****************************************************************************************************'
    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub
    '*****************************************************************************************************'
    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub
    '*****************************************************************************************************'
    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub
    '*****************************************************************************************************'
    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub
    '*****************************************************************************************************'
    '*****************************************************************************************************'
    ' Funcion que muestra el informe en EXCEL
    '''' <summary>
    ''' Muestra el informe en EXCEL
    ''' </summary>
    ''' <remarks></remarks>
    '*****************************************************************************************************'
    Private Sub InformeExcel()
        ' The export runs only after a file is picked; a cancelled dialog leaves fileName empty
        ' and shows a message.
        Dim fileName As String = ""

        If dlExportar.ShowDialog() = DialogResult.OK Then
            fileName = dlExportar.FileName
        End If
        If fileName = "" Then
            Mensaje("No ha Seleccionado directorio para exportar")
        Else
            ' Same call as the on-screen report, except the payment-type code is passed as an
            ' empty string instead of "0" to "4".
            ds = informe.infRangoComisionSubAgente(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, condicioncompra, condicioncobro, "")
            ' CreaObjetoExcel expects a "Detalle" table with the campo and Numero columns that it
            ' reads.
            CreaObjetoExcel(ds, fileName)
        End If
    End Sub
    Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)
        Dim dt1 As New DataTable
        ' CreateObject starts Excel through COM, so Excel must be installed on the machine running
        ' this form.
        Dim objetoExcel As Microsoft.Office.Interop.Excel.Application = CreateObject("Excel.Application")
        Dim libroTrabajo As Microsoft.Office.Interop.Excel.Workbook = objetoExcel.Workbooks.Add
        ' Only the first worksheet of the new workbook is used.
        Dim hojaTrabajo As Microsoft.Office.Interop.Excel.Worksheet = libroTrabajo.Worksheets(1)
        Dim i As Long = 0
        Dim l As Long = 1

        ' Row 1 holds the eight headers, and data rows start at row 2 through l.
        hojaTrabajo.Cells(l, 1) = "Codigo"
        hojaTrabajo.Cells(l, 2) = "Nombre"
        hojaTrabajo.Cells(l, 3) = "Monto pagado"
        hojaTrabajo.Cells(l, 4) = "Monto retenido"
        hojaTrabajo.Cells(l, 5) = "Cedula"
        hojaTrabajo.Cells(l, 6) = "Numero de Cuenta"
        hojaTrabajo.Cells(l, 7) = "Modo de pago"
        hojaTrabajo.Cells(l, 8) = "Banco"

        ' Sorting the DefaultView by campo3 orders the sheet by code. The loop below reads rows
        ' through that view, not through the table.
        dsEx.Tables("Detalle").DefaultView.Sort = "campo3"

        ' DataTableCollection lookups ignore case when only one table matches, so "Detalle" and
        ' "detalle" resolve to the same table.
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            ' l is increased before writing, so the first data row lands on row 2, below the
            ' headers.
            l = l + 1
            'Cogido'
            hojaTrabajo.Cells(l, 1) = dsEx.Tables("detalle").DefaultView(i).Item("campo3")
            'Nombre'
            hojaTrabajo.Cells(l, 2) = dsEx.Tables("detalle").DefaultView(i).Item("campo4")
            'monto pagado'
            hojaTrabajo.Cells(l, 3) = dsEx.Tables("detalle").DefaultView(i).Item("Numero6")
            'monto retenido'
            hojaTrabajo.Cells(l, 4) = dsEx.Tables("detalle").DefaultView(i).Item("Numero4")
            'Cedula'
            hojaTrabajo.Cells(l, 5) = dsEx.Tables("detalle").DefaultView(i).Item("campo5")
            'numero de cuenta'
            hojaTrabajo.Cells(l, 6) = dsEx.Tables("detalle").DefaultView(i).Item("campo6")
            'modo de pago'
            hojaTrabajo.Cells(l, 7) = dsEx.Tables("detalle").DefaultView(i).Item("campo11")
            'Banco'
            hojaTrabajo.Cells(l, 8) = dsEx.Tables("detalle").DefaultView(i).Item("campo12")
        Next
        ' Excel is shown before saving and is left open afterwards, so the user sees the finished
        ' sheet.
        hojaTrabajo.Application.Visible = True
        ' SaveAs writes the workbook to the path chosen in the dialog.
        hojaTrabajo.SaveAs(fileName)
    End Sub

    ''' <summary>
    ''' Enter continues the forward chain: Fecha3, Fecha4, textbox20, textbox21, TextBox1, TextBox2
    ''' and finally the Mostrar button.
    ''' </summary>
    Private Sub fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If KeyAscii = 13 Then
            Fecha4.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Me.Fecha3.Mensaje)
        End If
    End Sub

    Private Sub fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If KeyAscii = 13 Then
            textbox20.Focus()
        End If
        If KeyAscii = 42 Then
            Mensaje(Me.Fecha4.Mensaje)
        End If
    End Sub

    ''' <summary>
    ''' Moves from the start time to the end time used in the grade-date bounds.
    ''' </summary>
    Private Sub textbox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox20.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If KeyAscii = 13 Then
            textbox21.Focus()
        End If
    End Sub

    Private Sub textbox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox21.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If KeyAscii = 13 Then
            TextBox1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Both time controls run Fuente on validation, so both fonts are refreshed whenever either one
    ''' loses focus.
    ''' </summary>
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox20.Validated
        Fuente()
    End Sub

    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox21.Validated
        Fuente()
    End Sub
    ''' <summary>
    ''' Gives a visual cue for each time control's check state: strikeout when unchecked, regular
    ''' when checked, at TAMANO1 plus a quarter point.
    ''' </summary>
    Private Sub Fuente()
        If textbox20.Checked = False Then
            textbox20.Font = New Font("Microsoft Sans Serif", CType(TAMANO1 + 0.25, Single), System.Drawing.FontStyle.Strikeout)
        Else
            textbox20.Font = New Font("Microsoft Sans Serif", CType(TAMANO1 + 0.25, Single), System.Drawing.FontStyle.Regular)
        End If
        If textbox21.Checked = False Then
            textbox21.Font = New Font("Microsoft Sans Serif", CType(TAMANO1 + 0.25, Single), System.Drawing.FontStyle.Strikeout)
        Else
            textbox21.Font = New Font("Microsoft Sans Serif", CType(TAMANO1 + 0.25, Single), System.Drawing.FontStyle.Regular)
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox9.TextChanged

    End Sub

    Private Sub Fecha1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha1.TextChanged

    End Sub

    Private Sub textbox21_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textbox21.ValueChanged

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' TextBox1 and TextBox2 form a short arrow chain of their own. Up from TextBox1 returns to
    ''' textbox21, and Down from TextBox2 rejoins the ring at TextBox9.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                textbox21.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub Fecha4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fecha4.TextChanged

    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If KeyAscii = 13 Then
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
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
    ''' Enter in the last field moves focus to the Mostrar button, so pressing Enter again runs the
    ''' report.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar())
        If KeyAscii = 13 Then
            cmdMostrar.Focus()
        End If
    End Sub

    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExcel.Click
        ' The fragments are rebuilt first because InformeExcel passes the condition fields to
        ' informe. Validaciones is not called on this path.
        ArmarCondicion()
        InformeExcel()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub
End Class
End Namespace

' Reassigns customers from a Windows Forms screen. The user enters an evaluation date and two
' seller codes and confirms. procesoRecorrerClientes then gets a reader of customer codes from
' SaldoCliente.recorrerCliente. Each customer whose outstanding-balance lookup returns 0 is
' updated through ActualizacionLimiteCredito. Load styles the controls from the shared Principal
' settings, resets the inputs and fills the customer-type and currency combos, then applies the
' window state and gradient colours saved in ElriVo.xml, which the closing handler writes back.
' Seller and customer fields turn a typed number, or a '*' search, into an internal code kept in
' the TextBox's Tag, and processing receives those Tags rather than the visible text. Option
' Compare Text makes every = and InStr string comparison in the file case-insensitive, including
' the XML key and control type-name checks.
Option Compare Text

Imports SentSaldoCliente
Imports SentActualizacionLimiteCredito
Imports System.Data.SqlClient

Namespace stock
Partial Public Class ProcesoActualizacionDeClientesInactivos

    Dim sentFuncion As New Funcion.Funcion()
    Dim sentsaldocliente As New SaldoCliente()
    Dim sentActualizacionLimiteCredito As New ActualizacionLimiteCredito()
    ''' <summary>
    ''' SQL filter text built by ArmarCondicion. It is either empty or a run of fragments, each
    ''' starting with "AND " and ending with a space, so they can be appended one after another to a
    ''' WHERE clause.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionTipoCliente As String = ""
    ''' <summary>
    ''' Decimal places sent with the bulk update, set by DecimalMoneda whenever the currency
    ''' selection changes.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Value and mode that Procesar reads from whichever amount field is enabled: modo 0 sends
    ''' TxtMoneda1 as an amount, modo 1 sends TxtMoneda3 as a percentage. If neither field is
    ''' enabled, both keep their previous values.
    ''' </summary>
    Dim enviar As String
    Dim modo As Integer
    Dim ann As New Funcion.Sistema()
    ''' <summary>
    ''' Reader shared by the two combo loaders. Each loader closes it before returning, so the
    ''' loaders must run one after the other, never interleaved.
    ''' </summary>
    Dim dr As SqlDataReader
    ''' <summary>
    ''' Colour names written back to ElriVo.xml when the form closes.
    ''' </summary>
    Dim Color1, Color2 As String
    ''' <summary>
    ''' Blink phase for Timer1: 0 means the next tick paints Label2 red, 1 means it paints it black.
    ''' </summary>
    Dim c As Integer = 0
    ''' <summary>
    ''' Raw DECIMALES value of the selected currency, which DecimalMoneda reduces to canDecimales.
    ''' </summary>
    Dim decimales As Integer

#Region "Cambiar_Color"

    ''' <summary>
    ''' Both colour pickers share this handler. Refresh repaints the gradient, which
    ''' OnPaintBackground reads straight from the pickers, and the names are kept so the closing
    ''' handler can save them.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles TopLeftColor.ColorChanged, _
        BottomRightColor.ColorChanged

        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient, instead of the base class's plain
    ''' fill. TopLeftColor starts in the top-left corner and BottomRightColor ends in the
    ''' bottom-right corner.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As _
            System.Windows.Forms.PaintEventArgs)

        Dim Brush As System.Drawing.Brush = Nothing
        Try
            ' LinearGradientBrush throws when the rectangle has zero width or height, as with a
            ' minimised form. The empty Catch then leaves the background unpainted for that pass.
            Brush = New System.Drawing.Drawing2D.LinearGradientBrush( _
                Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, _
                System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brush, Me.ClientRectangle)
        Catch
        Finally
            ' The brush stays Nothing when its construction failed, so it is disposed only when it
            ' was created.
            If Not Brush Is Nothing Then Brush.Dispose()
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' The gradient is stretched across the whole client rectangle, so a resize must repaint
    ''' everything, not only the newly exposed strip.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' ElriVo.xml must sit next to the executing assembly and contain configuration/Usuario. Every
    ''' "add" element there needs both "key" and "value" attributes, or reading them fails. For the
    ''' window state, the value "1" means maximised and any other value means normal.
    ''' </summary>
    Sub Configuraciones()
        Dim ass As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = ass.Location
        Dim appDir As String = path
        appDir = System.IO.Path.GetDirectoryName(path)
        Dim fic As New System.IO.FileInfo(appDir + "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument()
        xmlDoc.Load(fic.FullName)
        For Each xn As System.Xml.XmlNode In xmlDoc("configuration")("Usuario")
            If xn.Name = "add" Then
                ' Under Option Compare Text this key match ignores case, so any capitalisation of
                ' the form's key applies the saved window state.
                If xn.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionDeClientesInactivos" Then
                    If xn.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Else
                        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
                    End If
                End If
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Drawing.Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(xn.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rewrites ElriVo.xml on every close. It only changes "add" entries that already exist and
    ''' never adds new keys. The colour keys are the form Name followed by "Color1" or "Color2".
    ''' </summary>
    Private Sub ProcesoActualizacionLimiteCredito_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Read again here because ColorChanged runs only when a picker changes. Without this, an
        ' untouched picker would save a Nothing name.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
        Dim ass As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim path As String = ass.Location
        Dim appDir As String = path
        appDir = System.IO.Path.GetDirectoryName(path)
        Dim fic As New System.IO.FileInfo(appDir + "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument()
        xmlDoc.Load(fic.FullName)
        For Each xn As System.Xml.XmlNode In xmlDoc("configuration")("Usuario")
            If xn.Name = "add" Then
                If xn.Attributes.GetNamedItem("key").Value = "ProcesoActualizacionDeClientesInactivos" Then
                    ' Any state other than Maximized, including Minimized, is stored as "0" and so
                    ' comes back as Normal.
                    If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                        xn.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xn.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    xn.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xn.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    xn.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Writes the whole document back in place, so entries for other keys are saved unchanged.
        xmlDoc.Save(fic.FullName)
    End Sub
    ''' <summary>
    ''' Styles only the direct children of elControl, not their descendants, which is why Load calls
    ''' it once for the form and once for GroupBox2. Controls are matched by exact runtime type
    ''' name, so a subclass with another name keeps its designer font and colour. Font sizes are the
    ''' shared Principal sizes plus a quarter point. Each colour is rebuilt from the red, green and
    ''' blue parts Funcion extracts from a Principal.Concolor value.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As System.Windows.Forms.Control)
        Dim mifn As New Funcion.Funcion
        Dim tamano1 As Single = CDbl(Principal.Tamano1) + 0.25
        Dim tamano2 As Single = CDbl(Principal.Tamano2) + 0.25
        Dim tamano3 As Single = CDbl(Principal.Tamano3) + 0.25
        Dim tamano4 As Single = CDbl(Principal.Tamano4) + 0.25
        For Each IrControl As System.Windows.Forms.Control In elControl.Controls
            ' Input controls get the first size and first colour. Check boxes share that size but
            ' take the fourth colour, labels and group boxes use the second pair, and buttons the
            ' third.
            If IrControl.GetType.Name = "TextBox" Or IrControl.GetType.Name = "RadioButton" Or IrControl.GetType.Name = "TxtConta" Or IrControl.GetType.Name = "ComboBox" Then
                With IrControl
                    .Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    .ForeColor = System.Drawing.Color.FromArgb(CType(mifn.ColorRed(Principal.Concolor1), Byte), CType(mifn.ColorGreen(Principal.Concolor1), Byte), CType(mifn.ColorBlue(Principal.Concolor1), Byte))
                End With
            End If
            If IrControl.GetType.Name = "Label" Or IrControl.GetType.Name = "GroupBox" Then
                With IrControl
                    .Font = New System.Drawing.Font("Microsoft Sans Serif", tamano2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    .ForeColor = System.Drawing.Color.FromArgb(CType(mifn.ColorRed(Principal.Concolor2), Byte), CType(mifn.ColorGreen(Principal.Concolor2), Byte), CType(mifn.ColorBlue(Principal.Concolor2), Byte))
                End With

            End If
            If IrControl.GetType.Name = "CheckBox" Then
                With IrControl
                    .Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    .ForeColor = System.Drawing.Color.FromArgb(CType(mifn.ColorRed(Principal.Concolor4), Byte), CType(mifn.ColorGreen(Principal.Concolor4), Byte), CType(mifn.ColorBlue(Principal.Concolor4), Byte))
                End With

            End If
            If IrControl.GetType.Name = "Button" Then
                With IrControl
                    .Font = New System.Drawing.Font("Microsoft Sans Serif", tamano3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    .ForeColor = System.Drawing.Color.FromArgb(CType(mifn.ColorRed(Principal.Concolor3), Byte), CType(mifn.ColorGreen(Principal.Concolor3), Byte), CType(mifn.ColorBlue(Principal.Concolor3), Byte))
                End With
            End If
            ' Every child gets the Escape handler whatever its type, so Escape closes the form
            ' from any of these fields. Calling this twice on the same container would attach the
            ' handler twice.
            AddHandler IrControl.KeyPress, AddressOf Salir
        Next
    End Sub

    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Asc of the Escape character is 27, the same number as Keys.Escape, so a character code
        ' can be compared with a key code here.
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Shows a fading popup that hides itself. The text "0" shows nothing, which lets callers pass
    ''' the return values of the range checks straight through without testing them.
    ''' </summary>
    Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            WinPopup1.WinpopupTitulo = "ElriVo"
            WinPopup1.WinPopupMensaje = mensaje_desplegar
            WinPopup1.WinPopupAutoHide = True
            WinPopup1.WinPopupGosthSpeed = 25
            WinPopup1.WinPopupAutoShow = True
            WinPopup1.WinPopupGosth = True
        End If
    End Sub

    Sub Limpiar()
        TextBox7.Text = "" : TextBox6.Text = "" : TextBox5.Text = ""
        TextBox10.Text = ""
        TextBox15.Text = "" : TextBox1.Text = "" : Label7.Text = ""
        Label2.Text = ""
        Label6.Text = ""
        Label30.Text = "" : Label31.Text = "" : Label14.Text = ""
        TxtMoneda1.Text = "" : TxtMoneda3.Text = ""
        ' Both loaders only add items, so the lists must be emptied first or every reset would
        ' duplicate the entries.
        ComboBox1.Items.Clear() : ComboBox5.Items.Clear()
        cargarcombobox1() : cargarcombobox5()
        ComboBox1.Enabled = True : ComboBox5.Enabled = True
        Campo_clave_tablas = 0
        TextBox6.Focus()
        ' Label2 holds the warning that Timer1 blinks. Its colour is set back to black here, while
        ' c keeps whatever phase the timer left.
        Label2.Text = "SOLO REALICE ESTE PROCESO UNA VEZ QUE ESTÉ SEGURO DE " & vbCrLf
        Label2.Text = Label2.Text & "QUERER MODIFICAR LOS VALORES DEL LÍMITE DE CRÉDITO "
        Label2.ForeColor = Color.Black
        RadioButton1.Checked = True
        RadioButton2.Checked = False
    End Sub

    Sub texto()

        Label29.Text = "Código de Vendedor Inactivo"
        Label8.Text = "Evaluar en Fecha"
        Label9.Text = "Evaluará las ventas y los presupuestos de los ultimos dos meses anteriores a la fecha ingresada"
        Label24.Text = "Hasta Cliente"
        Label21.Text = "Desde Vendedor"
        Label27.Text = "Hasta Vendedor"
        Label1.Text = "Moneda Principal"
        Label3.Text = "Tipo Cliente"
        Label5.Text = "%"
        RadioButton1.Text = "Por Importe"
        RadioButton2.Text = "Por Porcentaje"
        CheckBox3.Text = "Actualizar Todos los Clientes"
        ' The amount field takes the shared import decimal count and the percentage field the
        ' shared quantity decimal count.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda3.TxtMonedaDecimales = CANDECIMALESCANTIDAD

        cmdProceso.Text = "&Procesar"
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdProceso, "Procesar esta tarea")
        Tool.SetToolTip(cmdLimpiar, "Limpia los parametros de selección")
        cmdSalir.Text = "&Salir"
        Tool.SetToolTip(cmdSalir, "Salir del formulario")

    End Sub

    ''' <summary>
    ''' Builds today's date as zero-padded day, zero-padded month and four-digit year joined by
    ''' slashes, whatever the culture's short-date pattern. Day 5 of month 3 gives "05/03/" followed
    ''' by the year.
    ''' </summary>
    Private Function funFecha() As String
        Dim Fecha As String
        Fecha = Format(Now, "dd")
        Fecha = Fecha & "/" & Format(Now, "MM")
        Fecha = Fecha & "/" & Format(Now, "yyyy")
        Return Fecha
    End Function

    ''' <summary>
    ''' Order matters. Controls are styled first, Limpiar then loads the combos and resets values,
    ''' and texto sets captions and decimal counts. Configuraciones runs last so the saved window
    ''' state and colours override the designer values.
    ''' </summary>
    Private Sub ProcesoActualizacionLimiteCredito_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox2)

        Limpiar()
        texto()
        Configuraciones()
        TextBox6.Focus()

    End Sub

    Private Sub cargarcombobox1()

        dr = sentFuncion.lista_TipoCliente(Principal.EmpCodigo)
        ComboBox1.Tag = "0"
        ComboBox1.Items.Add("------ TODOS -------")
        While dr.Read
            ComboBox1.Items.Add(dr("TIPOCLIENTE"))
            ComboBox1.Tag = dr("CODTIPOCLIENTE")
        End While
        ' Selecting index 0 raises SelectedIndexChanged, but that handler ignores index 0, so Tag
        ' is left as loaded.
        ComboBox1.SelectedIndex = 0
        dr.Close()
    End Sub

    Private Sub cargarcombobox5()
        ' Items follow the reader's order. The currency whose PRIORIDAD is 1 becomes the default,
        ' and if several rows have it the last one wins.
        dr = sentFuncion.lista_moneda(EmpCodigo)

        ComboBox5.Tag = "0"
        Dim indice As Integer = 0
        While dr.Read
            Dim pos As Integer = ComboBox5.Items.Add(dr("DESMONEDA"))
            If dr("PRIORIDAD") = 1 Then
                ComboBox5.Tag = dr("CODMONEDA")
                indice = pos
            End If
        End While
        ' Going from -1 to the PRIORIDAD 1 currency (or the first) raises SelectedIndexChanged,
        ' which looks its code up again and recomputes the decimals. The table must return at
        ' least one row, or this index is out of range.
        ComboBox5.SelectedIndex = indice
        dr.Close()

    End Sub

    ''' <summary>
    ''' Passes the table and column names to the search dialog through the shared CodigoBus,
    ''' NumCodigoBus, DescripcionBus and NombretablaBus variables, which are set before ShowDialog.
    ''' Campo_clave_tablas is zeroed first, so a cancelled search leaves 0, the value callers test
    ''' to mean nothing was chosen.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim result As BuscarCodigo = New BuscarCodigo
        Dim dfn As Funcion.Funcion = New Funcion.Funcion()
        Campo_clave_tablas = 0

        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla

        result.Text = nombre_tabla
        result.ShowDialog()

        If result.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultB As parametros
            resultB = result.ResultadoBusqueda
            Campo_clave_tablas = resultB.CodBuscar
        End If
        result.Dispose()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Limpiar()
    End Sub

    ''' <summary>
    ''' Rebuilds both filter strings from scratch on each call. When CheckBox3 is checked, the
    ''' customer and seller ranges are skipped but the customer-type filter still applies.
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""

        If CheckBox3.Checked = False Then
            ' A range is inserted unquoted when both ends are numeric, and as quoted text with
            ' single quotes doubled otherwise. For example, 10 and 20 give "AND C.NUMCLIENTE >= 10
            ' AND C.NUMCLIENTE <= 20 ".
            If TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length <> 0 Then
                If IsNumeric(TextBox6.Text.Trim) And IsNumeric(TextBox5.Text.Trim) Then
                    condiciones = condiciones & "AND C.NUMCLIENTE >= " & TextBox6.Text.Trim & " AND C.NUMCLIENTE <= " & TextBox5.Text.Trim & " "
                Else
                    condiciones = condiciones & "AND C.NUMCLIENTE >= '" & TextBox6.Text.Trim.Replace("'", "''") & "' AND C.NUMCLIENTE <= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
                End If
            End If
            If TextBox6.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length = 0 Then
                If IsNumeric(TextBox6.Text.Trim) Then
                    condiciones = condiciones & "AND C.NUMCLIENTE <= " & TextBox6.Text.Trim & " "
                Else
                    condiciones = condiciones & "AND C.NUMCLIENTE <= '" & TextBox6.Text.Trim.Replace("'", "''") & "' "
                End If
            End If
            If TextBox6.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length <> 0 Then
                If IsNumeric(TextBox5.Text.Trim) Then
                    condiciones = condiciones & "AND C.NUMCLIENTE <= " & TextBox5.Text.Trim & " "
                Else
                    condiciones = condiciones & "AND C.NUMCLIENTE <= '" & TextBox5.Text.Trim.Replace("'", "''") & "' "
                End If
            End If

            ' The seller range follows the same quoting rules against VN.NUMVENDEDOR and is
            ' appended after the customer range.
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                If IsNumeric(TextBox7.Text.Trim) And IsNumeric(TextBox10.Text.Trim) Then
                    condiciones = condiciones & "AND VN.NUMVENDEDOR >= " & TextBox7.Text.Trim & " AND VN.NUMVENDEDOR <= " & TextBox10.Text.Trim & " "
                Else
                    condiciones = condiciones & "AND VN.NUMVENDEDOR >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' AND VN.NUMVENDEDOR <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
                End If
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                If IsNumeric(TextBox7.Text.Trim) Then
                    condiciones = condiciones & "AND VN.NUMVENDEDOR <= " & TextBox7.Text.Trim & " "
                Else
                    condiciones = condiciones & "AND VN.NUMVENDEDOR <= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
                End If
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                If IsNumeric(TextBox10.Text.Trim) Then
                    condiciones = condiciones & "AND VN.NUMVENDEDOR <= " & TextBox10.Text.Trim & " "
                Else
                    condiciones = condiciones & "AND VN.NUMVENDEDOR <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
                End If
            End If
        End If

        condicionTipoCliente = ""
        If ComboBox1.SelectedIndex <> 0 Then
            condicionTipoCliente = condicionTipoCliente & "AND C.CODTIPOCLIENTE = '" & ComboBox1.Tag & "' "
        End If

    End Sub

    ''' <summary>
    ''' Enter moves on to TextBox10 without consuming the key. The '*' character (42) opens the
    ''' seller search. A non-zero result fills Tag with the internal code, the box with the seller
    ''' number and Label6 with the name, and the '*' itself is swallowed either way.
    ''' </summary>
    Private Sub TextBox7_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox10.Focus()
        End If
        If key = 42 Then
            key = 0
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox7's handler, but it writes the search result to TextBox10 and Label14
    ''' and Enter moves on to ComboBox1.
    ''' </summary>
    Private Sub TextBox10_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            ComboBox1.Focus()
        End If
        If key = 42 Then
            key = 0
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down arrows step through the range fields in screen order: TextBox5, TextBox7,
    ''' TextBox10, ComboBox1.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox5.Focus()
            Case Keys.Down
                TextBox10.Focus()
        End Select
    End Sub

    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
            Case Keys.Down
                ComboBox1.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' On leaving a non-empty box, descripcion_rango fills Label6 and validacion_rango_informe
    ''' checks the pair with TextBox10. Each result goes through Mensaje, which ignores "0", and an
    ''' empty box just clears the label.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        Dim ret As String

        If TextBox7.Text.Length <> 0 Then
            ret = sentFuncion.descripcion_rango(TextBox7, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo)
            Mensaje(ret)
            ret = sentFuncion.validacion_rango_informe(TextBox7, TextBox10)
            Mensaje(ret)
        Else
            Label6.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Mirrors TextBox7_Validated for the upper end. Both ends run the same pair check, so the
    ''' order in which they are entered does not matter.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Dim ret As String

        If TextBox10.Text.Length <> 0 Then
            ret = sentFuncion.descripcion_rango(TextBox10, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo)
            Mensaje(ret)
            ret = sentFuncion.validacion_rango_informe(TextBox7, TextBox10)
            Mensaje(ret)
        Else
            Label14.Text = ""
        End If

    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            cmdProceso.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the date field. After a '*' search key is set to 0, so the shared check
    ''' below swallows the '*'. The chosen code goes to Tag, which cmdProceso_Click passes on as the
    ''' second argument.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox15.Focus()
        End If
        If key = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox6.Tag = Campo_clave_tablas
                TextBox6.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas

            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Searches the CLIENTES table, showing trimmed surname and first name joined by a comma, and
    ''' fills TextBox5, its Tag and Label31.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            TextBox7.Focus()
        End If
        If key = 42 Then
            key = 0
            Buscar_Tabla_Ultimo("CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", "CODCLIENTE", "NUMCLIENTE", "Buscar Cliente", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            e.Handled = True
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every exit, even with an empty box. Validar_Tabla turns the upper-cased seller
    ''' number into the internal code kept in Tag. A 0 result shows a message and returns focus
    ''' here; otherwise Label30 gets the seller name.
    ''' </summary>
    Private Sub TextBox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.Validated
        TextBox6.Text = TextBox6.Text.ToUpper
        Label30.Text = ""
        TextBox6.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox6.Text, EmpCodigo, True)
        If TextBox6.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox6.Focus()
        Else
            Label30.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox6.Text, EmpCodigo, True)
        End If

    End Sub

    ''' <summary>
    ''' Checks TextBox5 against TextBox6 as a range pair and fills Label31 with the customer name,
    ''' or clears it when the box is empty.
    ''' </summary>
    Private Sub TextBox5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        Dim ret As String

        If TextBox5.Text.Length <> 0 Then
            ret = sentFuncion.descripcion_rango(TextBox5, Label31, "NUMCLIENTE", "CLIENTES", "RTRIM(APELLIDO)+', '+ RTRIM(NOMBRE)", EmpCodigo)
            Mensaje(ret)
            ret = sentFuncion.validacion_rango_informe(TextBox6, TextBox5)
            Mensaje(ret)
        Else
            Label31.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' TextBox1, TextBox6 and TextBox15 form a loop for the arrow keys: Up and Down from any of
    ''' them reach the other two.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox15.Focus()
        End Select
    End Sub

    Private Sub TextBox5_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox7.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Up and Down move between the currency combo, the amount field and the percentage field. A
    ''' disabled target does not take focus, so the key then has no effect.
    ''' </summary>
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox5.Focus()
            Case Keys.Down
                TxtMoneda3.Focus()
        End Select
    End Sub

    Private Sub cmdSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSalir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Asks for confirmation and on Yes starts processing with the date text and the codes in
    ''' TextBox6.Tag and TextBox1.Tag. The Tags are Objects converted to Long, so an unset Tag
    ''' arrives as 0. procesoRecorrerClientes is an Async Sub that returns at its first Await, so
    ''' the dialog is disposed while the work continues.
    ''' </summary>
    Private Sub cmdProceso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProceso.Click
        Dim result As frmMensaje = New frmMensaje()
        result.lblMensaje.Text = "Desea realizar la operación de actualizacion de clientes inactivos?"
        result.ShowDialog()
        If result.DialogResult = Windows.Forms.DialogResult.Yes Then
            procesoRecorrerClientes(TextBox15.Text, TextBox6.Tag, TextBox1.Tag)
        End If
        result.Dispose()

    End Sub

    ''' <summary>
    ''' Bulk path. ArmarCondicion rebuilds the filters, the enabled amount or percentage field
    ''' supplies the value and mode, and actualizaClientesInactivos returns a number that picks the
    ''' message.
    ''' </summary>
    Sub Procesar()
        ArmarCondicion()

        If RadioButton1.Checked Then 'importe
            If TxtMoneda1.Enabled Then
                enviar = TxtMoneda1.TxtMonedaBase
                modo = 0
            End If
        End If
        If RadioButton2.Checked Then 'porcentaje
            If TxtMoneda3.Enabled Then
                enviar = TxtMoneda3.TxtMonedaBase
                modo = 1
            End If
        End If

        Dim ret As Long = sentActualizacionLimiteCredito.actualizaClientesInactivos(EmpCodigo, enviar, modo, canDecimales, condicionTipoCliente, condiciones)
        ' Cases are tested in order, so the specific failure value is caught before the ">= 2"
        ' case even though it is larger. Negative results show no message.
        Select Case ret
            Case 0
                Mensaje("No se ha procesado ningún registro, Por favor verifique !!")
            Case 1
                Mensaje("Se ha actualizado " & ret & " registro exitosamente !!")
            Case 1000000001
                Mensaje("La actualización no se ha procesado, vuelva a intentarlo")
            Case Is >= 2
                Mensaje("Se han actualizado " & ret & " registros exitosamente !!")
        End Select
    End Sub
    Private Sub actualizarClienteInactivo()
        Mensaje("actualiza...")

    End Sub

    Private Sub cmdLimpiar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Enter jumps to the process button, and the key still reaches the field.
    ''' </summary>
    Private Sub TxtMoneda1_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            cmdProceso.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtMoneda3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            cmdProceso.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Down from the percentage field reaches the process button, the end of the arrow-key chain.
    ''' </summary>
    Private Sub TxtMoneda3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda1.Focus()
            Case Keys.Down
                cmdProceso.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Reapplies the import decimal count after each edit.
    ''' </summary>
    Private Sub TxtMoneda1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMoneda1.Validated
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
    End Sub

    ''' <summary>
    ''' Index 0 leaves Tag untouched because the filter ignores it then. Other entries are looked up
    ''' by description to get the type code, which ArmarCondicion puts into condicionTipoCliente.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text.Trim.Length <> 0 And ComboBox1.SelectedIndex <> 0 Then
            ComboBox1.Tag = sentFuncion.Validar_Tabla("CODTIPOCLIENTE", "TIPOCLIENTE", "DESTIPOCLIENTE", ComboBox1.Text, Principal.EmpCodigo, True)

        End If
    End Sub

    ''' <summary>
    ''' Left and Right move away from the combos, because Up and Down change their selection
    ''' instead.
    ''' </summary>
    Private Sub ComboBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Left
                TextBox10.Focus()
            Case Keys.Right
                ComboBox5.Focus()
        End Select
    End Sub

    Private Sub ComboBox1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            ComboBox5.Focus()
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each tick flips Label2 between red and black, so one full blink takes two ticks.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If c = 0 Then
            Label2.ForeColor = Color.Red
            c = 1
        Else
            Label2.ForeColor = Color.Black
            c = 0
        End If
    End Sub

    ''' <summary>
    ''' The two option buttons are exclusive, so this one handler runs for a change of either. The
    ''' field for the unselected mode is emptied and disabled, which is how Procesar knows which
    ''' value and mode to send.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then 'importe

            TxtMoneda1.Enabled = True
            TxtMoneda3.Text = ""
            TxtMoneda3.Enabled = False
            TxtMoneda1.Focus()
        Else
            TxtMoneda3.Enabled = True
            TxtMoneda1.Text = ""
            TxtMoneda1.Enabled = False
            TxtMoneda3.Focus()
        End If
    End Sub

    Private Sub TxtMoneda2_KeyDown1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                ComboBox1.Focus()
            Case Keys.Down
                TxtMoneda1.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Reads the DECIMALES column for the currency code in ComboBox5.Tag. Zero keeps whole units,
    ''' and any other value is replaced by the shared CANDECIMALESIMPORTE, so a currency stored with
    ''' 2 decimals uses that setting, not 2.
    ''' </summary>
    Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ComboBox5.Tag, EmpCodigo, True)

        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If


    End Sub
    ''' <summary>
    ''' The code is looked up again by description instead of keeping the loader's Tag, and then the
    ''' decimals are recomputed. An empty text leaves both as they were.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text.Trim.Length <> 0 Then
            ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox5.Text, Principal.EmpCodigo, True)
            DecimalMoneda()
        End If

    End Sub

    ''' <summary>
    ''' Enter goes to whichever of the amount and percentage fields is enabled.
    ''' </summary>
    Private Sub ComboBox5_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ComboBox5.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = Keys.Enter Then
            If TxtMoneda1.Enabled Then
                TxtMoneda1.Focus()
            Else
                TxtMoneda3.Focus()
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ComboBox5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox5.KeyDown

        Select Case e.KeyCode
            Case Keys.Left
                ComboBox1.Focus()
            Case Keys.Right
                TxtMoneda1.Focus()
        End Select
    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.TextChanged

    End Sub
    ''' <summary>
    ''' CDate parses the typed text by the current culture, and the Date is written back as text in
    ''' that culture's short form, which normalises partial entries. Text CDate cannot parse shows a
    ''' message and keeps focus here.
    ''' </summary>
    Private Sub TextBox15_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox15.Validated
        If TextBox15.Text.Trim.Length <> 0 Then
            Try
                TextBox15.Text = CDate(TextBox15.Text)


            Catch ex As Exception
                Mensaje("La fecha esta mal escrita")
                TextBox15.Focus()
            Finally

            End Try
        End If
    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged

    End Sub

    ''' <summary>
    ''' 42 is the code of '*'. Characters outside the list are swallowed. A slash is added before
    ''' the next character other than a slash or Enter once the text reaches 2 or 5 characters, so
    ''' typing 1, 2, 3 gives "12/3".
    ''' MaxLength 10 fits a full dd/MM/yyyy date.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress

        Dim key As Short = Asc(e.KeyChar)
        Dim textoValido As Object = "/0123456789*" & Chr(Keys.Back) & Chr(Keys.Enter) & " "
        If InStr(textoValido, Chr(key)) = 0 Then
            key = 0
        Else
            If key >= 48 And key <= 57 And (TextBox15.Text.Length = 2 Or TextBox15.Text.Length = 5) Then
                TextBox15.AppendText("/")
            End If
            ' Enter goes to the process button and, unlike '*', is not swallowed.
            If key = Keys.Enter Then
                cmdProceso.Focus()
            End If
            If key = 42 Then
                ' The whole text is replaced with the culture's short date, the same pattern CDate
                ' reads back in TextBox15_Validated, and the '*' is then swallowed.
                TextBox15.Text = Now.ToShortDateString
                Mensaje("Fecha de hoy cargada como fecha desde")
                key = 0
            End If
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox15_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox15.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox6.Focus()
            Case Keys.Down
                TextBox1.Focus()
        End Select


    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox15.Focus()
            Case Keys.Down
                TextBox6.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Second seller box: Enter goes straight to the process button, and '*' fills TextBox1, its
    ''' Tag and Label7 from the seller search.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = System.Windows.Forms.Keys.Enter Then
            cmdProceso.Focus()
        End If
        If key = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label7.Text = Campo_descripcion_tablas

            End If
            key = 0
        End If
        If key = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same check as TextBox6_Validated. The code kept in Tag becomes the third argument of
    ''' procesoRecorrerClientes.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        TextBox1.Text = TextBox1.Text.ToUpper
        Label7.Text = ""
        TextBox1.Tag = sentFuncion.Validar_Tabla("CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text, EmpCodigo, True)
        If TextBox1.Tag = 0 Then
            Mensaje("Codigo no existe...Verifique!!!")
            TextBox1.Focus()
        Else
            Label7.Text = sentFuncion.Descripcion_Tabla("DESVENDEDOR", "VENDEDOR", "NUMVENDEDOR", TextBox1.Text, EmpCodigo, True)
        End If

    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub

    Private Sub Label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

#Region "Procesadores"

    ''' <summary>
    ''' Runs the database work on pool threads and resumes on the UI thread after each Await, so the
    ''' form keeps responding and Mensaje runs on the thread that owns WinPopup1. recorrerCliente
    ''' first returns a reader of customer codes for the date and nuevoCodVend. Each qualifying
    ''' customer is then updated through actualizaClienteInactivosIndividual, and the returned
    ''' counts are summed.
    ''' </summary>
    Private Async Sub procesoRecorrerClientes(ByVal fecha As String, ByVal nuevoCodVend As Long, Optional ByVal nada As Long = 0)
        Dim codCliente As Long
        Dim validaSaldo As Long = 0
        Dim noProcesado As Long = 0
        Dim procesado As Long = 0
        Dim CodClientes As System.Data.Common.DbDataReader = Nothing

        Try
            ' A Nothing reader is reported as a connection problem and no customer is touched.
            CodClientes = Await Task.Run(Function() sentsaldocliente.recorrerCliente(fecha, nuevoCodVend))

            If CodClientes Is Nothing Then
                Mensaje("No se pudieron obtener los clientes. Verifique la conexión a la base de datos.")
            Else
                ' The whole loop runs on one worker thread. The locals it changes are read again
                ' only after the Await completes, so no other thread uses them meanwhile.
                Await Task.Run(Sub()
                                   While CodClientes.Read
                                       codCliente = CodClientes("codcliente")
                                       ' Validar_TablaV is asked about SALDOCUOTA from VENTAS
                                       ' joined to facturacobrar, with a condition on non-zero
                                       ' balances and this customer's CODCLIENTE. Only a 0 result
                                       ' lets the customer be updated.
                                       validaSaldo = sentFuncion.Validar_TablaV("fc.SALDOCUOTA", " VENTAS v join facturacobrar fc on v.CODVENTA= fc.codventa ", " SALDOCUOTA!=0 and CODCLIENTE ", codCliente, Principal.EmpCodigo)
                                       If validaSaldo = 0 Then
                                           ' Each call's return value is added, so three updated
                                           ' customers that each return 1 give a total of 3.
                                           procesado = procesado + sentActualizacionLimiteCredito.actualizaClienteInactivosIndividual(nuevoCodVend, codCliente, nada)
                                       End If
                                       codCliente = 0
                                       validaSaldo = 0
                                       noProcesado = 0
                                   End While
                               End Sub)
                CodClientes.Close()
                CodClientes.Dispose()
                ' A total of 0 means no customer passed the balance check or no update reported a
                ' change.
                If procesado = 0 Then
                    Mensaje("No se ha procesado ningún registro, Por favor verifique !!")
                Else
                    Mensaje("Se ha actualizado " & procesado & " registro exitosamente !!")
                End If
            End If

        Catch ex As Exception
            Mensaje("Error durante el procesamiento de clientes: " & ex.Message)

        Finally
            ' Closes the reader when an exception left it open. After a normal run it is already
            ' closed, which the IsClosed test detects.
            If CodClientes IsNot Nothing AndAlso Not CodClientes.IsClosed Then CodClientes.Close()
        End Try

    End Sub

#End Region

End Class
End Namespace

' Collects the criteria for a report filtered by salesperson number range, date range, and
' discount and commission percentage bounds, plus the report currency and its exchange rate, and
' turns the filters into SQL fragments. On load the form styles its controls and clears the
' fields, which reloads the currency list and today's rate. It then sets captions and applies the
' saved window state and gradient colors from an XML file next to the assembly, then recomputes
' decimals and rate. Clicking Mostrar validates the commission range and rebuilds the three
' condition fields in ArmarCondicion. It then calls InformeComisionDescuentosDetallado when
' CheckBox1 is checked, otherwise InformeComisionDescuentos. Typing "*" in a range field opens a
' lookup whose result comes back through the shared Campo_clave_tablas, Campo_numero_tablas and
' Campo_descripcion_tablas values, and closing writes window state and colors back to the XML
' file.
Option Compare Text
Imports vb = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Data.DataRowVersion
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Object
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Xml
Imports System.Reflection
Imports System.IO
Imports Funcion

Namespace stock
Partial Public Class ComisionVendedorDescuento
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' SQL fragments rebuilt from scratch by ArmarCondicion on each Mostrar click: condiciones
    ''' starts with WHERE for use as a query's only filter, condicionVendedor carries the same
    ''' vendor range with a leading AND, and condicionPorcentaje holds AND-prefixed percentage
    ''' filters.
    ''' </summary>
    Dim condiciones As String = ""
    Dim condicionVendedor As String = ""
    Dim condicionPorcentaje As String = ""
    Dim recalcostopromedio As Boolean
    ''' <summary>
    ''' Set by DecimalMoneda from the selected currency: decimales is the DECIMALES column of
    ''' MONEDA, and canDecimales is either 0 or CANDECIMALESIMPORTE.
    ''' </summary>
    Dim decimales As Integer
    Dim canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Dim ds As New DataSet
    Dim DsMover As New DataSet
    ''' <summary>
    ''' Reader shared by the form; cargarcombobox5 opens it through lista_moneda and closes it after
    ''' the last row.
    ''' </summary>
    Dim dr As SqlClient.SqlDataReader
    Dim Color1 As String
    Dim Color2 As String
    Dim mostrar As Boolean = True
    ''' <summary>
    ''' Refresh repaints the gradient with the new corner colors; Color1 and Color2 keep their names
    ''' as text.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomRightColor.ColorChanged, TopLeftColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient running from TopLeftColor at the upper
    ''' left to BottomRightColor at the lower right, in place of the default solid background; any
    ''' exception while painting is discarded.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Try
            Using myBrush As System.Drawing.Brush = New LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, LinearGradientMode.ForwardDiagonal)
                e.Graphics.FillRectangle(myBrush, Me.ClientRectangle)
            End Using
        Catch
            ' ignore the error--probably we are just closing
        End Try
    End Sub

    ''' <summary>
    ''' The gradient spans the whole client rectangle, so a resize forces a full repaint; otherwise
    ''' only the newly exposed strips would be painted and the color bands would not line up.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads per-user settings under configuration/Usuario: the add element keyed with this form's
    ''' name maximizes the window when its value is "1" and leaves it normal for any other value,
    ''' and the two color keys set the gradient corners through Color.FromName. Keys match
    ''' case-insensitively under Option Compare Text, and every add element needs key and value
    ''' attributes, since GetNamedItem returns Nothing for a missing one and reading .Value then
    ''' throws.
    ''' </summary>
    Public Sub Configuraciones()
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim location As String = asm.Location
        Dim info As String = location
        info = System.IO.Path.GetDirectoryName(location)
        ' The path is built from the running assembly's folder, not the working directory, so the
        ' same file is found however the program is started.
        Dim fileInfo As New FileInfo(info & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fileInfo.FullName)

        '''Recupera los parametros del archivo de configuración XML
        Dim dato As XmlNode
        For Each dato In xmlDoc("configuration")("Usuario")
            If dato.Name = "add" Then
                If dato.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeResumenPorCobros" Then
                    If dato.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If

                End If

                If dato.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    Me.TopLeftColor.Color = Drawing.Color.FromName(dato.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If dato.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    Me.BottomRightColor.Color = Drawing.Color.FromName(dato.Attributes.GetNamedItem("value").Value.ToString)
                End If



            End If
        Next
    End Sub

    ''' <summary>
    ''' Runs on every close, including Esc through Salir. It reloads the file, overwrites only the
    ''' window-state value and the two color values, and saves the whole document back, so other
    ''' keys keep what was on disk. Colors are stored by Color.Name, which FromName in
    ''' Configuraciones turns back into the same color when it is a named color.
    ''' </summary>
    Private Sub RangoComisionVendedoresPorcentajeResumenPorCobros_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim location As String = asm.Location
        Dim info As String = location
        info = System.IO.Path.GetDirectoryName(location)
        Dim fileInfo As New FileInfo(info & "\ElriVo.xml")
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(fileInfo.FullName)

        '''Recupera los parametros del archivo de configuración XML
        Dim dato As XmlNode
        For Each dato In xmlDoc("configuration")("Usuario")
            If dato.Name = "add" Then
                If dato.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeResumenPorCobros" Then
                    ' Any state other than maximized, minimized included, is stored as "0", so the
                    ' form then reopens in normal state.
                    If Me.WindowState = FormWindowState.Maximized Then
                        dato.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        dato.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If dato.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor1" Then
                    dato.Attributes.GetNamedItem("value").Value = TopLeftColor.Color.Name.ToString
                End If
                If dato.Attributes.GetNamedItem("key").Value = "ControlCargaTransferenciaColor2" Then
                    dato.Attributes.GetNamedItem("value").Value = BottomRightColor.Color.Name.ToString
                End If


            End If
        Next
        xmlDoc.Save(fileInfo.FullName)
    End Sub
    ''' <summary>
    ''' Styles the direct children of elControl by exact runtime type name and hooks Salir to each
    ''' child's KeyPress. It is not recursive, which is why Load calls it once for the form and once
    ''' per group box. Font sizes are the TAMANO values plus 0.25 point; colors come from the
    ''' CONCOLOR values split into red, green and blue, and each channel must fit 0–255 or CByte
    ''' raises OverflowException.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)

        Dim a As New funcion.Funcion
        Dim tamnno1 As Single = CSng(TAMANO1 + 0.25)
        Dim tamnno2 As Single = CSng(TAMANO2 + 0.25)
        Dim tamnno3 As Single = CSng(TAMANO3 + 0.25)
        Dim tamnno4 As Single = CSng(TAMANO4 + 0.25)
        For Each c As Control In elControl.Controls
            ' Matching on GetType.Name means a derived control is styled only if its own class
            ' name is listed, as TxtConta is; Option Compare Text makes the match
            ' case-insensitive.
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Then
                c.Font = New Font("Microsoft Sans Serif", tamnno1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = (Color.FromArgb(CInt(CByte(a.ColorRed(CONCOLOR1))), CInt(CByte(a.ColorGreen(CONCOLOR1))), CInt(CByte(a.ColorBlue(CONCOLOR1)))))
            End If

            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", tamnno2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = (Color.FromArgb(CInt(CByte(a.ColorRed(CONCOLOR2))), CInt(CByte(a.ColorGreen(CONCOLOR2))), CInt(CByte(a.ColorBlue(CONCOLOR2)))))
            End If
            If c.GetType.Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", tamnno1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = (Color.FromArgb(CInt(CByte(a.ColorRed(CONCOLOR4))), CInt(CByte(a.ColorGreen(CONCOLOR4))), CInt(CByte(a.ColorBlue(CONCOLOR4)))))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", tamnno3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = (Color.FromArgb(CInt(CByte(a.ColorRed(CONCOLOR3))), CInt(CByte(a.ColorGreen(CONCOLOR3))), CInt(CByte(a.ColorBlue(CONCOLOR3)))))
            End If
            ' The group boxes get Salir from the call on Me and their contents from their own
            ' calls, so Esc works from any field.
            AddHandler c.KeyPress, AddressOf Salir
        Next
    End Sub
    ''' <summary>
    ''' Esc (character code 27) closes the form, which runs the Closing handler that saves the
    ''' settings.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 27 Then
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Shows text in the auto-hiding popup. The literal "0" shows nothing, so results of the
    ''' sentFuncion range checks can be passed in directly and a "0" result stays silent.
    ''' </summary>
    Public Sub Mensaje(ByVal mensaje_desplegar As String)
        If mensaje_desplegar <> "0" Then
            With WinPopup1
                .WinPopupTitulo = "ElriVo"
                .WinPopupMensaje = mensaje_desplegar
                .WinPopupAutoHide = True
                .WinPopupGosthSpeed = 25
                .WinPopupAutoShow = True

                .WinPopupGosth = True
            End With
        End If
    End Sub
    ''' <summary>
    ''' Resets all criteria, and the order matters. Emptying and refilling ComboBox5 selects the
    ''' priority currency, and that selection already runs MonedaCotizacion while TextBox13 is still
    ''' empty. TextBox13 is then set to today and MonedaCotizacion runs again, so the rate shown is
    ''' for today's date.
    ''' </summary>
    Public Sub Limpiar()
        ' Tag "0" is the no-selection value; the vendor lookups store the chosen key in the Tag.
        TextBox7.Tag = "0"
        TextBox10.Tag = "0"
        TextBox2.Tag = "0"
        TextBox13.Tag = "0"
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox10.Text = ""
        TextBox5.Text = ""
        TxtMoneda1.Text = ""
        TextBox13.Text = ""
        Label3.Text = ""
        Label6.Text = ""
        Label11.Text = ""
        Label13.Text = ""
        Label14.Text = ""
        Label4.Text = ""
        Label5.Text = ""
        Label9.Text = ""
        TextBox1.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        ' Needs at least three items; the change fires CheckedListBox1_SelectedIndexChanged, which
        ' leaves only item 2 checked.
        CheckedListBox1.SelectedIndex = 2
        ComboBox5.Items.Clear()
        Call cargarcombobox5()
        ComboBox5.Enabled = True
        ' Clears the shared lookup result so that a key from an earlier search is not read as a
        ' new selection.
        Campo_clave_tablas = 0
        TextBox13.Text = funFecha()
        Call MonedaCotizacion()

    End Sub
    ''' <summary>
    ''' Sets captions and tooltips at run time. TxtMoneda1 gets the fixed import decimals here,
    ''' independent of canDecimales for the chosen currency.
    ''' </summary>
    Public Sub texto()
        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label21.Text = "Desde Vendedor"
        Label27.Text = "Hasta Vendedor"
        Label30.Text = "Moneda"
        Label29.Text = "Cotización"
        CheckBox3.Text = "Listar Todos"
        GroupBox3.Text = "Moneda del informe"


        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(Me.cmdMostrar, "Visualizar Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub
    ''' <summary>
    ''' The Tag defaults to "0" and then holds CODMONEDA of the row with PRIORIDAD 1; if several
    ''' rows have it, the last one read wins, and it is the row selected. Selecting throws when the
    ''' query returns no rows.
    ''' </summary>
    Private Sub cargarcombobox5()
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox5.Tag = "0"
        Dim indice As Integer = 0
        While dr.Read()
            Dim pos As Integer = ComboBox5.Items.Add(dr.Item("DESMONEDA"))
            If dr.Item("PRIORIDAD") = 1 Then
                ComboBox5.Tag = dr.Item("CODMONEDA")
                indice = pos
            End If
        End While
        dr.Close()
        ' Changing the index raises ComboBox5_SelectedIndexChanged, which replaces the Tag set
        ' above with the code looked up by description and refreshes decimals and rate.
        ComboBox5.SelectedIndex = indice
    End Sub
    ''' <summary>
    ''' Returns today's date as dd/MM/yyyy with zero padding: day 5 of month 3 gives "05/03/"
    ''' followed by the four-digit year. The same text fills TextBox2 when "*" is typed there.
    ''' </summary>
    Private Function funFecha() As String 'se agrego para mostrar la fecha inicial
        Dim RetornoFecha As String
        RetornoFecha = vb.Format(Now, "dd")
        RetornoFecha = RetornoFecha & "/" & vb.Format(Now, "MM")
        RetornoFecha = RetornoFecha & "/" & vb.Format(Now, "yyyy")
        Return RetornoFecha

    End Function
    ''' <summary>
    ''' Loads the selling rate for the company, the currency code in ComboBox5.Tag and the date in
    ''' TextBox13. Binding and then clearing the binding copies the Cotizacion1Venta value of the
    ''' first row into Text once, without keeping TxtMoneda1 tied to the data set. The Decimal
    ''' conversion sends a non-numeric result into the Catch, and the Finally asks for a rate
    ''' whenever the box ends up empty, after success or error.
    ''' </summary>
    Private Sub MonedaCotizacion()

        Try
            Dim dts As New DataSet
            dts = sentFuncion.Moneda_Cotizacion(EmpCodigo, ComboBox5.Tag, TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.DataBindings.Add(New Binding("Text", dts, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            Dim decvar As Decimal = TxtMoneda1.Text
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" & vb.ControlChars.NewLine & ex.Message)
        Finally
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox13.Text & " , por favor ingrese una")

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Startup order: style the controls, clear fields and load currency and rate, set captions,
    ''' apply the saved window state and colors, then recompute decimals and rate for the selected
    ''' currency before focusing the first vendor field.
    ''' </summary>
    Private Sub RangoComisionVendedoresPorcentajeResumenPorCobros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call AsignarEventos(Me)
        Call AsignarEventos(Me.GroupBox1)
        Call AsignarEventos(Me.GroupBox2)
        Call AsignarEventos(Me.GroupBox3)
        Call Limpiar()
        Call texto()
        Call Configuraciones()
        Call DecimalMoneda()
        Call MonedaCotizacion()
        TextBox7.Focus()
    End Sub
    ''' <summary>
    ''' Opens the BuscarCodigo dialog for the given table and columns, which reach it through the
    ''' shared CodigoBus, NumCodigoBus, DescripcionBus and NombretablaBus values. Campo_clave_tablas
    ''' is cleared first and set from the result only on OK, so 0 after the call means nothing was
    ''' chosen.
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim miLista As New BuscarCodigo
        Dim fun As Funcion.Funcion

        fun = New Funcion.Funcion()

        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        miLista.Text = nombre_tabla
        miLista.ShowDialog()
        If miLista.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim resultado As parametros = miLista.ResultadoBusqueda
            Campo_clave_tablas = resultado.CodBuscar

        End If
        ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is released
        ' here.
        miLista.Dispose()

    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Call Limpiar()
    End Sub
    ''' <summary>
    ''' Nothing runs unless validaciones passes, and ArmarCondicion runs before either report so the
    ''' condition fields reflect the current inputs.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If validaciones() Then
            Call ArmarCondicion()
            If CheckBox1.Checked Then
                Call InformeComisionDescuentosDetallado()
            Else
                Call InformeComisionDescuentos()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Trims the value and doubles each single quote so it stays inside a SQL string literal: a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function SinComillas(ByVal valor As String) As String
        Return valor.Trim.Replace("'", "''")
    End Function
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionVendedor = ""
        condicionPorcentaje = ""


        If CheckBox3.Checked = False Then
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = " WHERE VN.NUMVENDEDOR >= '" & SinComillas(TextBox7.Text) & "' AND VN.NUMVENDEDOR <= '" & SinComillas(TextBox10.Text) & "' "
                condicionVendedor = " AND VN.NUMVENDEDOR >= '" & SinComillas(TextBox7.Text) & "' AND VN.NUMVENDEDOR <= '" & SinComillas(TextBox10.Text) & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                condiciones = " WHERE VN.NUMVENDEDOR >= '" & SinComillas(TextBox7.Text) & "' "
                condicionVendedor = " AND VN.NUMVENDEDOR >= '" & SinComillas(TextBox7.Text) & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = " WHERE VN.NUMVENDEDOR <= '" & SinComillas(TextBox10.Text) & "' "
                condicionVendedor = " AND VN.NUMVENDEDOR <= '" & SinComillas(TextBox10.Text) & "' "
            End If
        End If

        ' The discount bounds are independent: the lower one tests PORCENDESCUENTODESDE, the upper
        ' one tests PORCENDESCUENTOHASTA, and either may be used alone.
        If TextBox3.Text.Trim.Length > 0 Then
            condicionPorcentaje = " AND VC.PORCENDESCUENTODESDE >= '" & SinComillas(TextBox3.Text) & "' "
        End If
        If TextBox1.Text.Trim.Length > 0 Then
            condicionPorcentaje &= " AND VC.PORCENDESCUENTOHASTA <= '" & SinComillas(TextBox1.Text) & "'  "
        End If
        ' The commission bounds follow the same three cases as the vendor range, but test
        ' PORCENCOMISION and are appended after the discount filters.
        If TextBox4.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length > 0 Then
            condicionPorcentaje &= " AND VC.PORCENCOMISION >= '" & SinComillas(TextBox4.Text) & "' AND VC.PORCENCOMISION <= '" & SinComillas(TextBox5.Text) & "' "
        End If
        If TextBox4.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length = 0 Then
            condicionPorcentaje &= " AND VC.PORCENCOMISION >= '" & SinComillas(TextBox4.Text) & "' "
        End If
        If TextBox4.Text.Trim.Length = 0 And TextBox5.Text.Trim.Length <> 0 Then
            condicionPorcentaje &= " AND VC.PORCENCOMISION <= '" & SinComillas(TextBox5.Text) & "' "
        End If


    End Sub
    ''' <summary>
    ''' Entry filter for the from-date: only digits, "/", Backspace, Enter, space and "*" pass, and
    ''' any other key is swallowed. A digit typed when the text has 2 or 5 characters gets a "/"
    ''' first, so typing 05032 yields "05/03/2". Enter moves to TextBox13, and "*" fills in today's
    ''' date.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Caracteres_Buscados As Object = "/0123456789" & Chr(Keys.Back) & Chr(Keys.Enter) & " *"
        If InStr(Caracteres_Buscados, Chr(keyAscii), CompareMethod.Text) = 0 Then
            keyAscii = 0
        Else
            If keyAscii >= 48 And keyAscii <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
                TextBox2.AppendText("/")
            End If
            If keyAscii = 13 Then TextBox13.Focus()

            If keyAscii = 42 Then

                TextBox2.Text = funFecha()
            End If

        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same filter for the to-date, without space or "*"; Enter moves on to TextBox3.
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        Dim Caracteres_Buscados As Object = "/0123456789" & Chr(Keys.Back) & Chr(Keys.Enter)
        If InStr(Caracteres_Buscados, Chr(keyAscii), CompareMethod.Text) = 0 Then
            keyAscii = 0
        Else
            If keyAscii >= 48 And keyAscii <= 57 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) Then
                TextBox13.AppendText("/")
            End If
            If keyAscii = 13 Then TextBox3.Focus()
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Arrow keys walk the fields in the same order as Enter: TextBox7, TextBox10, TextBox2,
    ''' TextBox13, TextBox3, TextBox1, TextBox4, TextBox5, then cmdMostrar.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                Exit Select
            Case Keys.Down
                TextBox13.Focus()
                Exit Select
        End Select
    End Sub
    Private Sub TextBox13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox13.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                Exit Select
            Case Keys.Down
                TextBox3.Focus()
                Exit Select
        End Select
    End Sub
    ''' <summary>
    ''' This is the first field in the order, so Up does nothing.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
            Case Keys.Down
                TextBox10.Focus()
                Exit Select
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox7.Focus()
                Exit Select
            Case Keys.Down
                TextBox2.Focus()
                Exit Select
        End Select
    End Sub
    ''' <summary>
    ''' Round-trips the text through CDate to normalize it to the current culture's date format,
    ''' then checks that it is not after TextBox13; equal dates pass. An unparseable value lands in
    ''' the Catch. Refocusing only sends the user back and does not cancel the move.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length <> 0 Then
            Try
                TextBox2.Text = CStr(CDate(TextBox2.Text))
                If TextBox13.Text.Trim.Length <> 0 Then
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
    ''' Mirror of TextBox2_Validated from the to-date side; an empty from-date skips the order check
    ''' but the date is still normalized.
    ''' </summary>
    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length <> 0 Then
            Try
                TextBox13.Text = CStr(CDate(TextBox13.Text))
                If TextBox2.Text.Trim.Length <> 0 Then
                    If CDate(TextBox2.Text) > CDate(TextBox13.Text) Then
                        Mensaje("La Fecha Hasta debe ser Mayor que la Fecha Desde..")
                        TextBox13.Focus()
                    End If
                End If
            Catch ex As Exception
                Mensaje("Por favor ingrese una fecha válida")
                TextBox13.Focus()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Each sentFuncion call receives the vendor number box and returns text for Mensaje, where "0"
    ''' shows nothing. Label6 is handed to descripcion_rango, and the range check receives both
    ''' vendor boxes. Clearing the field clears the label.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox7, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            Label6.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same checks for the upper vendor bound, with Label14 as its description label.
    ''' </summary>
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox10, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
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
    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then

        End If

    End Sub
    ''' <summary>
    ''' Enter moves to TextBox10. "*" opens the vendor lookup, and a nonzero Campo_clave_tablas
    ''' afterwards is taken as a pick: the key goes to Tag, the vendor number to Text and the
    ''' description to Label6. The "*" itself is then swallowed.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress

        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox10.Focus()

        End If
        If keyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as TextBox7_KeyPress for the upper vendor bound; Enter goes on to the from-date.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox2.Focus()
        End If
        If keyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Skipped while the combo has no text, as happens right after Items.Clear in Limpiar. Tag must
    ''' be updated before DecimalMoneda and MonedaCotizacion, since both read the currency code from
    ''' it.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text.Trim.Length <> 0 Then
            ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox5.Text, EmpCodigo, True)
            Call DecimalMoneda()
            Call MonedaCotizacion()
        End If
    End Sub
    ''' <summary>
    ''' decimales of 0 means a currency without decimals. Any other value selects the fixed
    ''' CANDECIMALESIMPORTE, so a currency with DECIMALES 3 and CANDECIMALESIMPORTE 2 gets
    ''' canDecimales 2.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ComboBox5.Tag, EmpCodigo, True)
        If decimales = 0 Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE

        End If
    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub

    ''' <summary>
    ''' Makes the list single-choice: every item is unchecked and then only the selected one is
    ''' checked, so picking item 1 in a three-item list leaves just item 1 checked.
    ''' </summary>
    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        Dim a, b As Integer
        b = CheckedListBox1.SelectedIndex
        For a = 0 To CheckedListBox1.Items.Count - 1

            CheckedListBox1.SetItemChecked(a, False)
        Next
        CheckedListBox1.SetItemChecked(b, True)

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' Enter moves to TextBox1. "*" searches VENDEDORCOMISION showing PORCENDESCUENTODESDE, and
    ''' only the chosen value is copied into the box, with no key, because ArmarCondicion filters on
    ''' the value itself.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox1.Focus()
        End If

        If keyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("VENDEDORCOMISION", "PORCENDESCUENTODESDE", "CODVENDEDORCOMISION", "CODVENDEDOR", "Porcentaje Descuento", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox3.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox13.Focus()
            Case Keys.Down
                TextBox1.Focus()


        End Select

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Upper discount bound, looked up on PORCENDESCUENTOHASTA; Enter goes to TextBox4.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox4.Focus()
        End If

        If keyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("VENDEDORCOMISION", "PORCENDESCUENTOHASTA", "CODVENDEDORCOMISION", "CODVENDEDOR", "Porcentaje Descuento", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Lower commission bound, looked up on PORCENCOMISION; Enter goes to TextBox5.
    ''' </summary>
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            TextBox5.Focus()
        End If


        If keyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("VENDEDORCOMISION", "PORCENCOMISION", "CODVENDEDORCOMISION", "CODVENDEDOR", "Porcentaje Comisión", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox4.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
            Case Keys.Down
                TextBox4.Focus()

        End Select

    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
            Case Keys.Down
                TextBox5.Focus()

        End Select

    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox4.Focus()
            Case Keys.Down
                cmdMostrar.Focus()

        End Select

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    ''' <summary>
    ''' Upper commission bound; the lookup uses the same PORCENCOMISION column as TextBox4, and
    ''' Enter moves to cmdMostrar.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim keyAscii As Short = CShort(Asc(e.KeyChar))
        If keyAscii = 13 Then
            cmdMostrar.Focus()
        End If

        If keyAscii = 42 Then
            Call Buscar_Tabla_Ultimo("VENDEDORCOMISION", "PORCENCOMISION", "CODVENDEDORCOMISION", "CODVENDEDOR", "Porcentaje Descuento", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox5.Text = Campo_descripcion_tablas
            End If
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Checks only the commission range, and only when both bounds are filled. Two numeric bounds
    ''' are compared with Val, so "9" to "10" passes. If either bound is non-numeric, the texts are
    ''' compared as strings, case-insensitive under Option Compare Text, where for example "9" sorts
    ''' after "10". On failure focus returns to TextBox4.
    ''' </summary>
    Function validaciones() As Boolean
        If TextBox4.Text.Trim.Length <> 0 And TextBox5.Text.Trim.Length <> 0 Then
            If Not (IsNumeric(TextBox4.Text) And IsNumeric(TextBox5.Text)) Then
                If TextBox4.Text > TextBox5.Text Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            Else
                If Val(TextBox4.Text) > Val(TextBox5.Text) Then
                    Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                    TextBox4.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function

End Class
End Namespace

' Lets the user pick a salesperson number range, a date range and a report currency, and turns
' them into two SQL filter strings, one for sales and one for returns, before the report is run.
' Load styles the controls, resets the criteria, loads the currencies, which also fetches the
' exchange rate, and then applies the window state and gradient colours saved in ElriVo.xml, which
' Closing writes back. Key handlers move focus between the four criteria boxes in a fixed order,
' and "*" fills today's date or opens a salesperson search. Option Compare Text makes every "="
' string comparison in this file case-insensitive, including the XML node and key matches.
Option Compare Text
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.DataRow
Imports System.Data.SqlClient
Imports System.Math
Imports System.IO
Imports System.Xml
Imports System.Reflection
Namespace stock
Partial Public Class RangoComisionVendedoresPorcentajeDetalladoPorFecha
    Inherits System.Windows.Forms.Form
    Dim SentInformes As New SentInformes.Informes
    Dim sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Sales filter built by ArmarCondicion and read by InformeComisionFecha; it is rebuilt from
    ''' scratch on every Mostrar click.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Same filter as condiciones, but on the returns date column D.FECHADEVOLUCION instead of
    ''' V.FECHAVENTA.
    ''' </summary>
    Dim condicionesDevolucion As String = ""
    Dim ordenfecha As String = ""
    Dim decimales As Integer
    ''' <summary>
    ''' Set by DecimalMoneda from the DECIMALES column of the selected currency: 0, or
    ''' CANDECIMALESIMPORTE otherwise.
    ''' </summary>
    Dim canDecimales As Integer
    Dim ann As New Funcion.Sistema
    Dim dr As SqlClient.SqlDataReader
    ''' <summary>
    ''' Color1 and Color2 are assigned only in ColorChanged, and Closing writes them to the Color1
    ''' and Color2 keys.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

#Region " Código generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregar cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#End Region
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        '*** Redraw the form
        Me.Refresh()
        ' Color.Name gives the known colour name, or a hex ARGB string for a colour that has no
        ' name, and Configuraciones reads it back through Color.FromName.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        '*** Paint the background of the window
        Dim objBrush As Brush

        Try
            ' The gradient runs diagonally from TopLeftColor at the top-left corner to
            ' BottomRightColor at the bottom-right of the client area.
            objBrush = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            ' An empty client rectangle, as when the form is minimised, makes the brush
            ' constructor throw; the empty Catch skips painting in that case.
            e.Graphics.FillRectangle(objBrush, Me.ClientRectangle)
        Catch

        Finally
            '**** Release resources
            If objBrush IsNot Nothing Then objBrush.Dispose()
        End Try
    End Sub
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient depends on the client size, so a full repaint is forced each time the form
        ' is resized.
        Refresh()
    End Sub
    ''' <summary>
    ''' Reads ElriVo.xml next to the executing assembly. A missing file or missing
    ''' configuration/Usuario element throws, and so does an "add" node without a key attribute.
    ''' </summary>
    Sub Configuraciones()
        Dim Asm As [Assembly] = [Assembly].GetExecutingAssembly
        Dim filepath As String = Asm.Location
        Dim RutaArchivo As String = filepath
        RutaArchivo = System.IO.Path.GetDirectoryName(filepath)
        Dim File As System.IO.FileInfo = New System.IO.FileInfo(RutaArchivo + "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(File.FullName)
        ' Only the direct children of configuration/Usuario are scanned, and each "add" node is
        ' checked against all three keys.
        For Each xNodo As System.Xml.XmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeDetalladoPorFecha" Then
                    ' Any value other than "1", including "0", restores the Normal window state.
                    If xNodo.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeDetalladoPorFechaColor1" Then
                    TopLeftColor.Color = Drawing.Color.FromName(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeDetalladoPorFechaColor2" Then
                    BottomRightColor.Color = Color.FromName(xNodo.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub

    Private Sub RangoComisionVendedoresPorcentajeDetalladoPorFecha_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Asm As [Assembly] = [Assembly].GetExecutingAssembly
        Dim filepath As String = Asm.Location
        Dim RutaArchivo As String = filepath
        RutaArchivo = System.IO.Path.GetDirectoryName(filepath)
        Dim File As System.IO.FileInfo = New System.IO.FileInfo(RutaArchivo + "\ElriVo.xml")
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc.Load(File.FullName)
        For Each xNodo As System.Xml.XmlNode In xmlDoc.Item("configuration").Item("Usuario")
            If xNodo.Name = "add" Then
                If xNodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeDetalladoPorFecha" Then
                    ' Minimised is saved as "0", like Normal, so the form reopens Normal.
                    If Me.WindowState = FormWindowState.Maximized Then
                        xNodo.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        xNodo.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeDetalladoPorFechaColor1" Then
                    xNodo.Attributes.GetNamedItem("value").Value = Color1
                End If
                If xNodo.Attributes.GetNamedItem("key").Value = "RangoComisionVendedoresPorcentajeDetalladoPorFechaColor2" Then
                    xNodo.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Keys not handled here are written back unchanged; the whole document is re-saved over
        ' the same file.
        xmlDoc.Save(File.FullName)
    End Sub
    ''' <summary>
    ''' Styles only the direct children of elControl, so Load calls it once for the form and once
    ''' for each of the three group boxes. The match is on the exact runtime type name, so a
    ''' subclass with a different name is left alone. Font sizes are the Principal sizes plus 0.25
    ''' points, so a TAMANO1 of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim funcionColores As New Funcion.Funcion
        Dim tamano1 As Single
        Dim tamano2 As Single
        Dim tamano3 As Single
        Dim tamano4 As Single

        tamano1 = CType(Principal.TAMANO1, Double) + 0.25
        tamano2 = CType(Principal.TAMANO2, Double) + 0.25
        tamano3 = CType(Principal.TAMANO3, Double) + 0.25
        tamano4 = CType(Principal.TAMANO4, Double) + 0.25

        For Each ctrlcontrol As Control In elControl.Controls

            If ctrlcontrol.GetType.Name = "TextBox" Or ctrlcontrol.GetType.Name = "RadioButton" Or ctrlcontrol.GetType.Name = "TxtConta" Or ctrlcontrol.GetType.Name = "ComboBox" Then
                ctrlcontrol.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrlcontrol.ForeColor = Color.FromArgb(CType(funcionColores.ColorRed(Principal.CONCOLOR1), Byte), CType(funcionColores.ColorGreen(Principal.CONCOLOR1), Byte), CType(funcionColores.ColorBlue(Principal.CONCOLOR1), Byte))
            End If

            If ctrlcontrol.GetType.Name = "Label" Or ctrlcontrol.GetType.Name = "GroupBox" Then
                ctrlcontrol.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrlcontrol.ForeColor = Color.FromArgb(CType(funcionColores.ColorRed(Principal.CONCOLOR2), Byte), CType(funcionColores.ColorGreen(Principal.CONCOLOR2), Byte), CType(funcionColores.ColorBlue(Principal.CONCOLOR2), Byte))
            End If

            If ctrlcontrol.GetType.Name = "CheckBox" Then
                ctrlcontrol.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrlcontrol.ForeColor = Color.FromArgb(CType(funcionColores.ColorRed(Principal.CONCOLOR4), Byte), CType(funcionColores.ColorGreen(Principal.CONCOLOR4), Byte), CType(funcionColores.ColorBlue(Principal.CONCOLOR4), Byte))
            End If

            If ctrlcontrol.GetType.Name = "Button" Then
                ctrlcontrol.Font = New System.Drawing.Font("Microsoft Sans Serif", tamano3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                ctrlcontrol.ForeColor = Color.FromArgb(CType(funcionColores.ColorRed(Principal.CONCOLOR3), Byte), CType(funcionColores.ColorGreen(Principal.CONCOLOR3), Byte), CType(funcionColores.ColorBlue(Principal.CONCOLOR3), Byte))
            End If

            ' Every visited control, styled or not, gets the Escape handler, so Escape closes the
            ' form from any of them.
            AddHandler ctrlcontrol.KeyPress, AddressOf Salir
        Next
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        ' Keys.Escape is 27, the same value as the ASCII code of the Escape character in KeyChar.
        If KeyAscii = CType(Keys.Escape, Short) Then
            Close()
        End If
    End Sub
    Sub Mensaje(ByVal mensaje_desplegar As String)
        ' The string "0" means "nothing to show", so callers can pass lookup results straight in
        ' without checking them.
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
    ''' Tags are reset to "0" so no salesperson code from an earlier search survives. The date "to"
    ''' field gets today's date before the currency list is reloaded, because cargarcombobox5
    ''' fetches the exchange rate for the date in TextBox13.
    ''' </summary>
    Sub Limpiar()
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
        TxtMoneda2.Text = "90"
        TextBox13.Text = funFecha()
        ComboBox5.Items.Clear()
        cargarcombobox5()
        ComboBox5.Enabled = True
        CheckBox2.Checked = False
        CheckBox2.Visible = False
        ' Clears the shared search result so a later search cannot pick up an old key.
        Campo_clave_tablas = 0
    End Sub
    Sub texto()
        Label7.Text = "Desde Fecha"
        Label10.Text = "Hasta Fecha"
        Label21.Text = "Desde Vendedor"
        Label27.Text = "Hasta Vendedor"
        Label30.Text = "Moneda"
        Label29.Text = "Cotización"
        CheckBox3.Text = "&Listar Todos"
        CheckBox1.Text = "&Fecha Descendente"
        CheckBox2.Text = "&Recalcula Costo"
        GroupBox3.Text = "Moneda del informe"
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Visualizar Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")
    End Sub
    ''' <summary>
    ''' Fills the currency list and preselects the row with PRIORIDAD = 1; if several rows have it,
    ''' the last one wins, and if none does, the first item is selected. With no rows at all,
    ''' setting SelectedIndex to 0 on the empty list throws.
    ''' </summary>
    Private Sub cargarcombobox5()
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox5.Tag = "0"
        Dim indice As Integer = 0
        Do While dr.Read()
            Dim pos As Integer = ComboBox5.Items.Add(dr("DESMONEDA"))
            If dr("PRIORIDAD") = 1 Then
                ComboBox5.Tag = dr("CODMONEDA")
                indice = pos
            End If
        Loop
        dr.Close()
        ' This raises SelectedIndexChanged, which sets Tag again from the text of the selected item.
        ComboBox5.SelectedIndex = indice
        ' This runs after the selection change has already fetched the rate once, so the rate is
        ' fetched again for the same currency and date.
        MonedaCotizacion()
    End Sub
    ''' <summary>
    ''' Builds a two-digit day, a two-digit month and a four-digit year joined by "/": day 5 of
    ''' month 3 gives "05/03/" followed by the year.
    ''' </summary>
    Private Function funFecha() As String
        Dim DESDE As String
        DESDE = Format(Now(), "dd")
        DESDE = DESDE + "/" + Format(Now(), "MM")
        DESDE = DESDE + "/" + Format(Now(), "yyyy")
        funFecha = CStr(DESDE)
    End Function
    ''' <summary>
    ''' Looks up the rate for the currency code in ComboBox5.Tag on the date in TextBox13, so both
    ''' must be set before it is called.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            DecimalMoneda()
            Dim Ds As New DataSet
            Ds = sentFuncion.Moneda_Cotizacion(EmpCodigo, ComboBox5.Tag, TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()
            ' The binding takes Cotizacion1Venta from the first row of the returned table into
            ' TxtMoneda1.Text; it is cleared right after, so the box keeps only that value and no
            ' link to the DataSet.
            TxtMoneda1.DataBindings.Add(New Binding("Text", Ds, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" + vbCrLf + ex.Message)
        Finally
            ' This runs even after an exception, so a failed lookup shows both the error box and
            ' the missing-rate popup.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + TextBox13.Text + " , por favor ingrese una")
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Styling runs before Limpiar and texto so the fonts are in place before texts are set;
    ''' Configuraciones runs last, so the saved colours and window state override the designer
    ''' defaults.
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
    ''' Publishes the table and column names through the shared search fields, then shows
    ''' BuscarCodigo modally. Campo_clave_tablas is zeroed first, so a cancelled dialog leaves 0,
    ''' which callers treat as "nothing chosen".
    ''' </summary>
    Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)
        Dim varBuscarCodigo As New BuscarCodigo
        Dim resultadoBusqueda As parametros
        Dim sentFuncion As New Funcion.Funcion
        Campo_clave_tablas = 0
        CodigoBus = nombre_campo_codigo
        NumCodigoBus = nombre_campo_numcodigo
        DescripcionBus = nombre_campo_descripcion
        NombretablaBus = nombre_tabla
        varBuscarCodigo.Text = nombre_tabla
        varBuscarCodigo.ShowDialog()
        If varBuscarCodigo.DialogResult = DialogResult.OK Then
            resultadoBusqueda = varBuscarCodigo.ResultadoBusqueda
            Campo_clave_tablas = resultadoBusqueda.CodBuscar
        End If
        varBuscarCodigo.Dispose()
    End Sub
    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        InformeComisionFecha()
    End Sub
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionesDevolucion = ""
        If CheckBox3.Checked = False Then
            condiciones = sentFuncion.armar_condiciones_informe(condiciones, "VE.NUMVENDEDOR", TextBox7, TextBox10, 10, 0)
            condicionesDevolucion = sentFuncion.armar_condiciones_informe(condicionesDevolucion, "VE.NUMVENDEDOR", TextBox7, TextBox10, 10, 0)

            ' Both dates: BETWEEN includes both ends. Only "to": <=. Only "from": >=. Neither: no
            ' date clause.
            If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND V.FECHAVENTA BETWEEN CAST('" & LiteralSQL(TextBox2.Text) & "' AS DATETIME) AND CAST('" & LiteralSQL(TextBox13.Text) & "' AS DATETIME)"
                condicionesDevolucion = condicionesDevolucion & " AND D.FECHADEVOLUCION BETWEEN CAST('" & LiteralSQL(TextBox2.Text) & "' AS DATETIME) AND CAST('" & LiteralSQL(TextBox13.Text) & "' AS DATETIME)"
            End If
            If TextBox2.Text.Trim.Length = 0 And TextBox13.Text.Trim.Length > 0 Then
                condiciones = condiciones & " AND V.FECHAVENTA <= CAST('" & LiteralSQL(TextBox13.Text) & "' AS DATETIME)"
                condicionesDevolucion = condicionesDevolucion & " AND D.FECHADEVOLUCION <= CAST('" & LiteralSQL(TextBox13.Text) & "' AS DATETIME)"

            End If
            If TextBox2.Text.Trim.Length > 0 And TextBox13.Text.Trim.Length = 0 Then
                condiciones = condiciones & " AND V.FECHAVENTA >= CAST('" & LiteralSQL(TextBox2.Text) & "' AS DATETIME)"
                condicionesDevolucion = condicionesDevolucion & " AND D.FECHADEVOLUCION >= CAST('" & LiteralSQL(TextBox2.Text) & "' AS DATETIME)"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Doubles each single quote so the value cannot end the SQL string literal early; "a'b"
    ''' becomes "a''b".
    ''' </summary>
    Private Function LiteralSQL(ByVal valor As String) As String
        Return valor.Replace("'", "''")
    End Function
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        Dim permitidos As Object
        ' Allowed keys are slash, digits, backspace, Enter, space and "*"; any other key is turned
        ' into 0 and swallowed below.
        permitidos = "/0123456789" & Chr(Keys.Back) & vbCr & " *"
        If InStr(permitidos, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        End If
        ' The slash is appended before the typed digit is inserted, so typing 01012024 ends up as
        ' 01/01/2024.
        If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox2.Text.Length = 2 Or TextBox2.Text.Length = 5) Then
            TextBox2.AppendText("/")
        End If
        If KeyAscii = Keys.Enter Then
            TextBox13.Focus()
        End If
        ' 42 is "*", which replaces the field with today's date and is not inserted itself.
        If KeyAscii = 42 Then
            TextBox2.Text = funFecha()
            Mensaje("Fecha de Hoy")
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)

        Dim permitidos As Object
        ' Same filter as TextBox2 except that space is not allowed here.
        permitidos = "/0123456789*" & Chr(Keys.Back) & vbCr

        If InStr(permitidos, Chr(KeyAscii), CompareMethod.Text) = 0 Then
            KeyAscii = 0
        End If
        If KeyAscii >= 48 And KeyAscii <= 57 And (TextBox13.Text.Length = 2 Or TextBox13.Text.Length = 5) Then
            TextBox13.AppendText("/")
        End If
        ' Enter on the last criterion moves focus to the Mostrar button instead of another box.
        If KeyAscii = Keys.Enter Then
            cmdMostrar.Focus()
        End If
        If KeyAscii = 42 Then
            TextBox13.Text = funFecha()
            Mensaje("Fecha de Hoy")
            e.Handled = True
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up and Down move through the boxes in the order TextBox7, TextBox10, TextBox2, TextBox13.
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
    ''' CDate parses the text under the current culture and the Date is written back as its short
    ''' date string, so any accepted input is normalised. Failed parsing or a "from" date later than
    ''' "to" shows a popup and sends focus back.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length <> 0 Then
            Try
                TextBox2.Text = CDate(TextBox2.Text)
                If TextBox13.Text.Trim().Length <> 0 Then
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
    Private Sub TextBox13_Validated1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox13.Validated
        If TextBox13.Text.Length <> 0 Then
            Try
                TextBox13.Text = CDate(TextBox13.Text)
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
        Else
            ' An empty "to" date falls back to today in the culture's short date format, so
            ' ArmarCondicion always has an upper date bound unless the user clears the box again.
            TextBox13.Text = Now.ToShortDateString
        End If
    End Sub
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated
        If TextBox7.Text.Length <> 0 Then
            ' Both lookups get the typed number; the TextBox7 box and Label6 are passed to
            ' descripcion_rango, and only a result other than "0" appears as a popup.
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox7, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
        Else
            Label6.Text = ""
        End If
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        If TextBox10.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox10, Label14, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox10, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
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
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        If KeyAscii = CType(Keys.Enter, Short) Then
        End If

    End Sub
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        If KeyAscii = CType(Keys.Enter, Short) Then
            TextBox10.Focus()
        End If
        If KeyAscii = 42 Then
            ' "*" opens the salesperson search; the result comes back through the shared Campo_*
            ' fields rather than a return value.
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")

            ' A key of 0 means nothing was chosen, so the box, its Tag and the label keep their
            ' previous values.
            If Campo_clave_tablas <> 0 Then
                TextBox7.Tag = Campo_clave_tablas
                TextBox7.Text = Campo_numero_tablas
                Label6.Text = Campo_descripcion_tablas
            End If
            ' Zeroing KeyAscii marks the "*" as handled so it is not typed into the box.
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim KeyAscii As Short = CType(Asc(e.KeyChar), Short)
        If KeyAscii = CType(Keys.Enter, Short) Then
            TextBox2.Focus()
        End If
        If KeyAscii = 42 Then
            ' Same search as TextBox7, but the result fills TextBox10 and Label14.
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")

            If Campo_clave_tablas <> 0 Then
                TextBox10.Tag = Campo_clave_tablas
                TextBox10.Text = Campo_numero_tablas
                Label14.Text = Campo_descripcion_tablas
            End If
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text.Trim.Length <> 0 Then
            ' Tag holds the CODMONEDA found for the selected DESMONEDA text, replacing whatever
            ' cargarcombobox5 stored, and both DecimalMoneda and MonedaCotizacion read it.
            ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox5.Text, EmpCodigo, True)

            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
    ''' <summary>
    ''' Two settings are set apart: TxtMoneda1's display decimals follow the company-wide
    ''' DecimalPrincipal flag, while canDecimales follows the selected currency's DECIMALES column.
    ''' Both use CANDECIMALESIMPORTE whenever decimals are enabled.
    ''' </summary>
    Private Sub DecimalMoneda()
        If sentFuncion.DecimalPrincipal(EmpCodigo) = False Then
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
    Private Sub TextBox10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
    End Sub
End Class
End Namespace

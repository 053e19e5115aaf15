' Drives a Windows Forms dialog that gathers the filters for a vendor commission report: a vendor
' number range, two date ranges and a report currency whose exchange rate is looked up for a date.
' Load styles the controls, resets the fields and restores window state and gradient colours from
' ElriVo.xml, and Closing writes those values back. Changing the currency re-reads its code, then
' its decimals, then its rate, since the last two read the code from the combo's Tag. Mostrar
' rebuilds the vendor filter strings into fields before the report runs. Option Compare Text makes
' every string "=" and InStr here case-insensitive, including the XML key matching.
Option Compare Text
Imports System.Data.SqlClient
Imports System.Resources
Imports System.ComponentModel
Imports System.Drawing.Graphics
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports stock.MdBuscador
Imports stock.Principal
Imports System.Xml
Imports System.IO

Namespace stock
''' <summary>
''' Commission report form: vendor, receipt-date and commission-date ranges plus report currency and
''' rate. Window state and gradient colours are kept in ElriVo.xml.
''' </summary>
Partial Public Class RangoCobranzasVendedorVenta
    Private SentInformes As New SentInformes.Informes
    Private sentFuncion As New Funcion.Funcion
    ''' <summary>
    ''' Holds the vendor filter as a full WHERE clause, for a query with no filter of its own;
    ''' ArmarCondicion rebuilds it on every Mostrar click.
    ''' </summary>
    Private condiciones As String = ""
    ''' <summary>
    ''' The same vendor filter starting with AND, so it can be appended to a query that already has
    ''' a WHERE.
    ''' </summary>
    Private condicionVendedor As String = ""
    Private recalcostopromedio As Boolean
    ''' <summary>
    ''' Raw DECIMALES value of the chosen currency, set by DecimalMoneda; canDecimales below is the
    ''' value derived from it.
    ''' </summary>
    Private decimales As Integer
    Private canDecimales As Integer
    Private ann As New Funcion.Sistema
    Private CargarDatos As Boolean = True
    Private ds As New DataSet
    Private DsMover As New DataSet
    ''' <summary>
    ''' Shared reader, opened and closed inside cargarcombobox5.
    ''' </summary>
    Private dr As SqlDataReader
    ''' <summary>
    ''' Color1 and Color2 are filled only by ColorChanged, and Closing writes them to ElriVo.xml as
    ''' they stand.
    ''' </summary>
    Private Color1 As String
    Private Color2 As String
    Dim mostrar As Boolean = True

    ''' <summary>
    ''' Repaints at once so the gradient shows the new colour, then keeps the colour names for
    ''' Closing.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        ' Color.Name is what the Closing handler writes back, and Funcion.AColor reads it on the
        ' next load.
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Paints the whole client area as a diagonal gradient from TopLeftColor to BottomRightColor
    ''' instead of a flat background.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim Brush As Brush
        Try
            ' The brush constructor throws when the client rectangle has zero width or height, as
            ' when the form is minimized; the empty Catch then leaves the background unpainted.
            Brush = New LinearGradientBrush(Me.ClientRectangle, Me.TopLeftColor.Color, Me.BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brush, Me.ClientRectangle)
        Catch
        Finally
            ' Brush stays Nothing if construction failed, so only a brush that was actually
            ' created is disposed.
            If Not (Brush Is Nothing) Then
                Brush.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The gradient is sized to ClientRectangle, so the whole form is repainted after each resize.
    ''' </summary>
    Private Sub RangoClientes_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly and applies the saved window state
    ''' and both gradient colours for this form. Each "add" element under configuration/Usuario must
    ''' carry key and value attributes, because GetNamedItem is dereferenced without a check.
    ''' </summary>
    Public Sub Configuraciones()
        Dim elAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        'Obtiene el nombre completo del Assembly (Codebase)
        Dim elLocation As String = elAssembly.Location
        Dim elNombre As String = elLocation
        'Extrae sólo el path
        elNombre = System.IO.Path.GetDirectoryName(elLocation)
        ' The path comes from the executable's folder, not the working directory, so Closing finds
        ' the same file.
        Dim fileInfo As New FileInfo(elNombre & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(fileInfo.FullName)
        Dim node As XmlNode
        For Each node In doc("configuration")("Usuario").ChildNodes
            If node.Name = "add" Then
                ' se setea la propiedad del formulario
                ' para saber si maximizó o no la última v e z.
                If node.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVenta" Then
                    ' Only the exact text "1" maximizes; any other stored value gives a normal
                    ' window.
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                ' Setting the colour here goes through AColor, which turns the stored text back
                ' into a Color.
                If node.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVentaColor1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVentaColor2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next node

    End Sub
    ''' <summary>
    ''' Mirrors Configuraciones: loads the same file, overwrites the matching values in place and
    ''' saves. The file and the configuration/Usuario nodes must already exist, since nothing here
    ''' creates them.
    ''' </summary>
    Private Sub RangoCobranzasVendedorVenta_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim elAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        'Obtiene el nombre completo del Assembly (Codebase)
        Dim elLocation As String = elAssembly.Location
        Dim elNombre As String = elLocation
        'Extrae sólo el path
        elNombre = System.IO.Path.GetDirectoryName(elLocation)
        Dim fileInfo As New FileInfo(elNombre & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(fileInfo.FullName)
        Dim node As XmlNode
        For Each node In doc("configuration")("Usuario").ChildNodes
            If node.Name = "add" Then
                ' se setea la propiedad del formulario
                ' para saber si maximizó o no la última v e z.
                If node.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVenta" Then
                    ' Stored as "1" or "0", the two values Configuraciones tests for.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVentaColor1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = "RangoCobranzasVendedorVentaColor2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next node
        ' Saving rewrites the whole document, so other forms' entries in the file are kept as they
        ' were loaded.
        doc.Save(fileInfo.FullName)
    End Sub
    ''' <summary>
    ''' Styles only the direct children of elControl; controls inside a nested container are
    ''' skipped, which is why Load calls it for the form and for each group box. Each size is the
    ''' Principal setting plus 0.25 point, e.g. TAMANO1 of 8 gives 8.25.
    ''' </summary>
    Private Sub AsignarEventos(ByVal elControl As Control)
        Dim sentFuncion As New Funcion.Funcion


        Dim TAMANO1 As Single = CSng(Principal.TAMANO1 + 0.25)
        Dim TAMANO2 As Single = CSng(Principal.TAMANO2 + 0.25)
        Dim TAMANO3 As Single = CSng(Principal.TAMANO3 + 0.25)
        Dim TAMANO4 As Single = CSng(Principal.TAMANO4 + 0.25)
        For Each c As Control In elControl.Controls
            ' Matches on the exact runtime type name, so a subclass with another name is not
            ' styled.
            If c.GetType.Name = "TextBox" Or c.GetType.Name = "RadioButton" Or c.GetType.Name = "TxtConta" Or c.GetType.Name = "ComboBox" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR1)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR1)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR1)))
            End If
            If c.GetType.Name = "Label" Or c.GetType.Name = "GroupBox" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO2, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR2)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR2)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR2)))
            End If
            If c.GetType.Name = "CheckBox" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR4)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR4)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR4)))
            End If
            If c.GetType.Name = "Button" Then
                c.Font = New Font("Microsoft Sans Serif", TAMANO3, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                c.ForeColor = Color.FromArgb(CByte(sentFuncion.ColorRed(Principal.CONCOLOR3)), CByte(sentFuncion.ColorGreen(Principal.CONCOLOR3)), CByte(sentFuncion.ColorBlue(Principal.CONCOLOR3)))
            End If
            ' Every direct child, styled or not, gets Salir, so Escape closes the form from any of
            ' these controls.
            AddHandler c.KeyPress, AddressOf Salir
        Next
    End Sub

    ''' <summary>
    ''' Character 27 is Escape; other keys pass through untouched, and the control's own KeyPress
    ''' handlers still run.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim tecla As Short = Asc(e.KeyChar)

        If tecla = 27 Then
            Close()
        End If

    End Sub
    ''' <summary>
    ''' A message of "0" means nothing to report, so the results of the range validation helpers can
    ''' be passed straight in.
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
    ''' Resets every filter to its starting state and re-derives the currency and its rate. The
    ''' order matters: TextBox13 is blank while the combo is refilled, so the rate is fetched again
    ''' at the end once TextBox13 holds today's date.
    ''' </summary>
    Public Sub Limpiar()
        TextBox7.Tag = "0"
        TextBox10.Tag = "0"
        TextBox2.Tag = "0"
        TextBox13.Tag = "0"
        TextBox2.Text = ""
        TextBox7.Text = ""
        TextBox10.Text = ""
        TxtMoneda1.Text = ""
        TextBox3.Text = ""
        TxtMoneda2.Text = "90"
        TextBox13.Text = ""
        Label3.Text = ""
        Label6.Text = ""
        Label11.Text = ""
        Label14.Text = ""
        ' Refilling the combo sets its SelectedIndex, which raises ComboBox5_SelectedIndexChanged
        ' and so updates Tag, decimals and rate.
        ComboBox5.Items.Clear()
        cargarcombobox5()
        ComboBox5.Enabled = True
        ' Shared search result; clearing it keeps an earlier lookup from being taken as a new one.
        Campo_clave_tablas = 0
        ' Both upper dates start as today.
        TextBox13.Text = funFecha()
        TextBox1.Text = funFecha()
        MonedaCotizacion()
    End Sub
    ''' <summary>
    ''' Sets the captions, the rate box's decimal places and the button tooltips; Load runs it after
    ''' Limpiar.
    ''' </summary>
    Public Sub texto()

        Label7.Text = "Desde Fecha Recibo"
        Label10.Text = "Hasta Fecha Recibo"
        Label21.Text = "Desde Vendedor"
        Label27.Text = "Hasta Vendedor"
        Label30.Text = "Moneda"
        Label29.Text = "Cotización"
        CheckBox3.Text = "Listar Todos"
        GroupBox3.Text = "Moneda del informe"
        TxtMoneda1.TxtMonedaDecimales = Principal.CANDECIMALESIMPORTE
        cmdMostrar.Text = "&Mostrar"
        Tool.SetToolTip(cmdMostrar, "Visualizar Informe")
        cmdLimpiar.Text = "&Limpiar"
        Tool.SetToolTip(cmdLimpiar, "Limpia todos los criterios de seleccion")

    End Sub
    ''' <summary>
    ''' Lists the company's currencies and selects the one with PRIORIDAD 1. With several such rows
    ''' the last one wins; with none, the first row is selected and Tag stays "0". At least one row
    ''' is needed, since index 0 of an empty list cannot be selected.
    ''' </summary>
    Private Sub cargarcombobox5()
        dr = sentFuncion.lista_moneda(EmpCodigo)
        ComboBox5.Tag = "0"
        Dim indice As Integer = 0
        Do While dr.Read
            Dim pos As Integer = ComboBox5.Items.Add(dr.Item("DESMONEDA"))
            ' Item and pos line up because Add returns the index of the item just appended.
            If dr("PRIORIDAD") = 1 Then
                ComboBox5.Tag = dr.Item("CODMONEDA")
                indice = pos
            End If
        Loop
        dr.Close()
        ' Assigning the index raises SelectedIndexChanged, whose handler sets Tag again from the
        ' description.
        ComboBox5.SelectedIndex = indice
    End Sub
    ''' <summary>
    ''' Builds today as zero-padded day/month/four-digit year, the same shape the date key handlers
    ''' build as the user types.
    ''' </summary>
    Private Function funFecha() As String
        Dim fecha As String
        fecha = Format(Now, "dd")
        fecha = fecha & "/" & Format(Now, "MM")
        fecha = fecha & "/" & Format(Now, "yyyy")
        Return fecha
    End Function
    ''' <summary>
    ''' Fetches the selling rate of the currency in ComboBox5.Tag for the date in TextBox13 and puts
    ''' it in TxtMoneda1.
    ''' </summary>
    Private Sub MonedaCotizacion()
        Try
            Dim dsCotizacion As New DataSet
            dsCotizacion = sentFuncion.Moneda_Cotizacion(EmpCodigo, ComboBox5.Tag, TextBox13.Text)
            TxtMoneda1.DataBindings.Clear()
            ' The binding only copies the first row's Cotizacion1Venta into Text; it is removed at
            ' once so the box is not tied to the data set afterwards.
            TxtMoneda1.DataBindings.Add(New Binding("Text", dsCotizacion, "Table.Cotizacion1Venta"))
            TxtMoneda1.DataBindings.Clear()
            ' Converting an empty Text to Decimal throws, so a missing rate shows the error box
            ' and then the popup from Finally.
            Dim CotizacionMoneda1 As Decimal = TxtMoneda1.Text
            TxtMoneda1.TextoSQL(TxtMoneda1.Text)
        Catch ex As Exception
            MsgBox("Error" & vbCrLf & ex.Message)
        Finally
            ' Runs whether or not the lookup failed, so an empty rate always asks for one to be
            ' entered.
            If TxtMoneda1.Text.Length = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " & TextBox13.Text & " , por favor ingrese una")
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Styling comes first so the fields are in place before they are filled. Configuraciones then
    ''' restores window state and colours, and the currency decimals and rate are read once more for
    ''' the currency now selected.
    ''' </summary>
    Private Sub RangoCobranzasVendedorVenta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AsignarEventos(Me)
        AsignarEventos(GroupBox1)
        AsignarEventos(GroupBox2)
        AsignarEventos(GroupBox3)
        Limpiar()
        texto()
        Configuraciones()
        DecimalMoneda()
        MonedaCotizacion()
        TextBox7.Focus()


    End Sub

    ''' <summary>
    ''' Opens the generic code search dialog for any table, passing the table and field names
    ''' through the shared Principal fields. Campo_clave_tablas is reset first, so a cancelled
    ''' search leaves it at 0 and only an OK result sets it.
    ''' </summary>
    Public Sub buscar_tabla(ByVal nombre_tabla As String, ByVal nombre_campo_descripcion As String, ByVal nombre_campo_codigo As String, ByVal nombre_campo_numcodigo As String, Optional ByVal orden As Long = 0)

        Dim ConsultaBuscarCodigo As New BuscarCodigo
        Dim sentFuncion As New Funcion.Funcion

        Campo_clave_tablas = 0
        Principal.CodigoBus = nombre_campo_codigo
        Principal.NumCodigoBus = nombre_campo_numcodigo
        Principal.DescripcionBus = nombre_campo_descripcion
        Principal.NombretablaBus = nombre_tabla
        ConsultaBuscarCodigo.Text = nombre_tabla
        ConsultaBuscarCodigo.ShowDialog()

        If ConsultaBuscarCodigo.DialogResult = DialogResult.OK Then
            Dim result As parametros = ConsultaBuscarCodigo.ResultadoBusqueda
            Campo_clave_tablas = result.CodBuscar
        End If
        ConsultaBuscarCodigo.Dispose()
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub


    ''' <summary>
    ''' The conditions must be rebuilt right before the report, since the report reads condiciones
    ''' and condicionVendedor from the fields.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ArmarCondicion()
        InformeComparativoComision()
    End Sub
    ''' <summary>
    ''' Builds the two vendor filter strings from the range boxes, doubling single quotes so a value
    ''' such as O'Neil becomes 'O''Neil'. Example: TextBox7 "3" and TextBox10 empty give " WHERE
    ''' VN.NUMVENDEDOR &gt;= '3' " and " AND VN.NUMVENDEDOR &gt;= '3' ".
    ''' </summary>
    Private Sub ArmarCondicion()
        condiciones = ""
        condicionVendedor = ""

        If CheckBox3.Checked = False Then

            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length <> 0 Then
                ' Both bounds are inclusive.
                condiciones = " WHERE VN.NUMVENDEDOR >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' AND VN.NUMVENDEDOR <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
                condicionVendedor = " AND VN.NUMVENDEDOR >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' AND VN.NUMVENDEDOR <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox7.Text.Trim.Length <> 0 And TextBox10.Text.Trim.Length = 0 Then
                condiciones = " WHERE VN.NUMVENDEDOR >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
                condicionVendedor = " AND VN.NUMVENDEDOR >= '" & TextBox7.Text.Trim.Replace("'", "''") & "' "
            End If
            If TextBox7.Text.Trim.Length = 0 And TextBox10.Text.Trim.Length <> 0 Then
                condiciones = " WHERE VN.NUMVENDEDOR <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
                condicionVendedor = " AND VN.NUMVENDEDOR <= '" & TextBox10.Text.Trim.Replace("'", "''") & "' "
            End If

        End If


    End Sub

    ''' <summary>
    ''' Lower receipt-date box: accepts digits, "/", Backspace, Enter, space and "*", and swallows
    ''' every other key.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim letras As String
        letras = "/0123456789" & vbBack & vbCr & " *"
        If InStr(letras, Chr(tecla)) = 0 Then
            tecla = 0
        Else

            ' Only a digit adds a slash, so deleting, confirming or a typed "/" does not.
            If tecla >= 48 And tecla <= 57 Then
                ' The slash is added before the digit lands: "05" plus "0" becomes "05/0", and
                ' "05/03" plus "2" becomes "05/03/2".
                If Me.TextBox2.Text.Length = 2 Or Me.TextBox2.Text.Length = 5 Then
                    Me.TextBox2.AppendText("/")
                End If
            End If

            ' Enter moves along the chain TextBox7, TextBox10, TextBox2, TextBox13, TextBox3,
            ' TextBox1, then cmdMostrar.
            If tecla = 13 Then
                TextBox13.Focus()
            End If
            ' "*" fills in today's date.
            If tecla = 42 Then
                TextBox2.Text = funFecha()
            End If
        End If
        ' Setting tecla to 0 is the marker for a rejected key; Handled keeps it out of the box.
        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Upper receipt-date box: the same mask as TextBox2 but without space or "*".
    ''' </summary>
    Private Sub TextBox13_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox13.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim letras As String
        letras = "/0123456789" & vbBack & vbCr
        If InStr(letras, Chr(tecla)) = 0 Then
            tecla = 0
        Else

            If tecla >= 48 And tecla <= 57 Then
                If Me.TextBox13.Text.Length = 2 Or Me.TextBox13.Text.Length = 5 Then
                    Me.TextBox13.AppendText("/")
                End If
            End If
            If tecla = 13 Then
                TextBox3.Focus()
            End If

        End If

        If tecla = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Up and Down arrows walk the order TextBox7, TextBox10, TextBox2, TextBox13.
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
    ''' After leaving the lower date box, CDate parses the text and writes it back in the system
    ''' date format. A value later than the upper date, or text that cannot be parsed, shows a popup
    ''' and returns focus.
    ''' </summary>
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        If TextBox2.Text.Length <> 0 Then
            Try
                TextBox2.Text = CDate(TextBox2.Text)
                If TextBox13.Text.Trim.Length <> 0 Then
                    ' Equal dates pass; only a lower date after the upper one is refused.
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
    ''' Mirror of TextBox2_Validated for the upper date; an equal pair is accepted.
    ''' </summary>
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
        End If
    End Sub
    ''' <summary>
    ''' Looks up the vendor by number, shows its description in Label6, looks up its code and checks
    ''' the pair of bounds; each helper returns "0" or a message for Mensaje.
    ''' </summary>
    Private Sub TextBox7_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.Validated

        If TextBox7.Text.Length <> 0 Then
            Mensaje(sentFuncion.descripcion_rango(TextBox7, Label6, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.codigo_rango(TextBox7, "CODVENDEDOR", "VENDEDOR", "NUMVENDEDOR", EmpCodigo))
            Mensaje(sentFuncion.validacion_rango_informe(TextBox7, TextBox10))
        Else
            ' A cleared box only clears the description.
            Label6.Text = ""
        End If


    End Sub
    ''' <summary>
    ''' Same three checks as TextBox7_Validated, for the upper vendor bound and Label14.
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
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then

        End If

    End Sub
    ''' <summary>
    ''' Any key is accepted here; Enter moves on and "*" opens the vendor search.
    ''' </summary>
    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        If tecla = 13 Then
            TextBox10.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A result of 0 means the search was cancelled, so the box keeps its earlier value.
            If Campo_clave_tablas <> 0 Then
                Me.TextBox7.Tag = Campo_clave_tablas
                Me.TextBox7.Text = Campo_numero_tablas
                Me.Label6.Text = Campo_descripcion_tablas
            End If
            ' The "*" itself is swallowed so it does not land in the vendor number.
            tecla = 0
        End If
        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same behaviour as TextBox7_KeyPress for the upper vendor bound, with Enter moving to the
    ''' lower date.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)


        If tecla = 13 Then
            TextBox2.Focus()
        End If
        If tecla = 42 Then
            Buscar_Tabla_Ultimo("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Vendedor", "", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                Me.TextBox10.Tag = Campo_clave_tablas
                Me.TextBox10.Text = Campo_numero_tablas
                Me.Label14.Text = Campo_descripcion_tablas
            End If
            tecla = 0
        End If

        If tecla = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Tag is re-read from the description first, because DecimalMoneda and MonedaCotizacion both
    ''' read it.
    ''' </summary>
    Private Sub ComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.SelectedIndexChanged
        If ComboBox5.Text.Trim.Length <> 0 Then
            ComboBox5.Tag = sentFuncion.Validar_Tabla("CODMONEDA", "MONEDA", "DESMONEDA", ComboBox5.Text, EmpCodigo, True)
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub
    ''' <summary>
    ''' Reads DECIMALES for the currency in Tag. Zero keeps canDecimales at 0; any other value, such
    ''' as 2 or 4, gives the global CANDECIMALESIMPORTE, not the currency's own count.
    ''' </summary>
    Public Sub DecimalMoneda()
        decimales = sentFuncion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", ComboBox5.Tag, EmpCodigo, True)
        If decimales = 0 Then
            canDecimales = 0
            Exit Sub
        End If
        canDecimales = CANDECIMALESIMPORTE

    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub TextBox13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox13.TextChanged

    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged

    End Sub

    ''' <summary>
    ''' Lower commission-date box: same mask and auto-slash as TextBox13, with Enter moving to
    ''' TextBox1.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim letras As String
        letras = "/0123456789" & vbBack & vbCr
        If InStr(letras, Chr(tecla)) = 0 Then
            tecla = 0
        Else

            If tecla >= 48 And tecla <= 57 Then
                If Me.TextBox3.Text.Length = 2 Or Me.TextBox3.Text.Length = 5 Then
                    Me.TextBox3.AppendText("/")
                End If
            End If
            If tecla = 13 Then
                TextBox1.Focus()
            End If

        End If

        If tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' Upper commission-date box: same mask, with Enter moving focus to the Mostrar button.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim tecla As Short = Asc(e.KeyChar)
        Dim letras As String
        letras = "/0123456789" & vbBack & vbCr
        If InStr(letras, Chr(tecla)) = 0 Then
            tecla = 0
        Else

            If tecla >= 48 And tecla <= 57 Then
                If Me.TextBox1.Text.Length = 2 Or Me.TextBox1.Text.Length = 5 Then
                    Me.TextBox1.AppendText("/")
                End If
            End If
            If tecla = 13 Then
                cmdMostrar.Focus()
            End If

        End If

        If tecla = 0 Then e.Handled = True
    End Sub
End Class
End Namespace

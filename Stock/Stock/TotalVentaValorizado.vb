' Builds and shows a sales-total report that can be filtered by branch range, laboratory or
' supplier range, date range and price type, converted with a chosen currency and exchange rate.
' On load the form resets its fields, which also loads the default currency and its rate for the
' end date. It then sets captions and applies window state and gradient colours from ElriVo.xml,
' and writes them back there on closing. Key handlers move focus between fields and open lookups
' on '*'. cmdMostrar runs Validaciones, then ArmarCondicion to build the SQL filter text, then
' MovimientoVenta to bind the report data and open a viewer.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Namespace Stock
Partial Public Class TotalVentaValorizado
    ''' <summary>
    ''' SQL filter fragment rebuilt by ArmarCondicion on every Mostrar click and passed as-is to the
    ''' report data call.
    ''' </summary>
    Dim condiciones As String = ""
    ''' <summary>
    ''' Decimal count for report amounts, set by DecimalMoneda from the selected currency's
    ''' DECIMALES column: 0 when that column is "0", otherwise CANDECIMALESIMPORTE.
    ''' </summary>
    Dim canDecimales As Integer
    ''' <summary>
    ''' Colour names captured in ColorChanged and written to ElriVo.xml by _Closing; they only
    ''' change when a colour picker raises ColorChanged.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Refresh repaints through OnPaintBackground so the gradient shows the new colours at
        ' once; the names are then kept for saving on close.
        Me.Refresh()
        Color1 = Me.TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString

    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim b As Brush
        Try
            ' A LinearGradientBrush cannot be built for a zero-width or zero-height rectangle, as
            ' happens when the form is minimized; the empty Catch skips painting in that case, and
            ' Finally disposes the brush only if it was created.
            b = New System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(b, Me.ClientRectangle)
        Catch
        Finally
            If Not b Is Nothing Then
                b.Dispose()
            End If
        End Try
    End Sub
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is sized to ClientRectangle, so a full repaint is forced on every resize to
        ' avoid stretched or partial fills.
        Me.Refresh()

    End Sub
    ''' <summary>
    ''' Settings come from ElriVo.xml beside the executing assembly. Under configuration/Usuario,
    ''' the add entry whose key equals the form Name holds "1" for maximized, and the keys Name
    ''' &amp; "Color1" and Name &amp; "Color2" hold colour names. Missing entries leave the designer
    ''' values.
    ''' </summary>
    Private Sub Configuraciones()
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim archivoConfig As String = Asm.Location
        Dim Path As String
        Dim fich As System.IO.FileInfo
        Dim dc As System.Xml.XmlDocument
        Dim n As System.Xml.XmlNode
        Path = System.IO.Path.GetDirectoryName(archivoConfig)

        fich = New System.IO.FileInfo(Path & "\ElriVo.xml")
        dc = New System.Xml.XmlDocument
        ' Load raises if ElriVo.xml is missing or unreadable, and the loop raises if configuration
        ' or Usuario is absent; neither case is caught here. Only existing add elements are read.
        dc.Load(fich.FullName)
        For Each n In dc("configuration")("Usuario")
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If n.Attributes.GetNamedItem("value").Value = "1" Then
                        ' Any stored value other than "1" gives a normal window; entries that
                        ' match no key here are ignored.
                        MyBase.WindowState = FormWindowState.Maximized
                    Else
                        MyBase.WindowState = FormWindowState.Normal
                    End If
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    TopLeftColor.Color = Drawing.Color.FromName(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    BottomRightColor.Color = Drawing.Color.FromName(n.Attributes.GetNamedItem("value").Value.ToString)
                End If
            End If
        Next
    End Sub
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
        Dim archivoConfig As String = Asm.Location
        Dim Path As String
        Dim fich As System.IO.FileInfo
        Dim dc As System.Xml.XmlDocument
        Dim n As System.Xml.XmlNode
        Path = System.IO.Path.GetDirectoryName(archivoConfig)

        fich = New System.IO.FileInfo(Path & "\ElriVo.xml")
        dc = New System.Xml.XmlDocument
        ' The file is reloaded at closing time, so changes to other entries made since the form
        ' opened are kept when it is saved again.
        dc.Load(fich.FullName)
        For Each n In dc("configuration")("Usuario")
            ' Only keys that already exist are updated; a missing entry is not created, so that
            ' setting is not persisted.
            If n.Name = "add" Then
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If MyBase.WindowState = FormWindowState.Maximized Then
                        n.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        n.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    n.Attributes.GetNamedItem("value").Value = Color1
                End If
                If n.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    n.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is written back to the same path, overwriting the file.
        dc.Save(fich.FullName)
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short = Asc(e.KeyChar)

        ' Character 27 is Escape. Texto attaches this handler to the form's KeyPress once, because
        ' Texto is called once from _Load.
        If Tecla = 27 Then
            Me.Close()
        End If
    End Sub
    Sub Limpiar()
        ' Clears the range fields and their description labels, then sets both dates to today and
        ' the price type to Venta (GroupBox1.Tag 1, matching RadioButton_CheckedChanged).
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.TextBox4.Text = ""
        Me.Fecha1.Text = ""
        Me.Fecha2.Text = ""
        Me.RadioButton2.Checked = True
        Me.GroupBox1.Tag = 1
        Me.Label18.Text = ""
        Me.Label30.Text = ""
        Me.Label4.Text = ""
        Me.Label5.Text = ""
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.Fecha1.Text = Now.ToShortDateString
        Me.Fecha2.Text = Now.ToShortDateString
        ' Resets the shared lookup result so a later Campo_clave_tablas <> 0 check does not treat
        ' a previous lookup as a new selection.
        MdBuscador.Campo_clave_tablas = 0
        ' Runs after the dates are set because MonedaCotizacion looks up the rate for Fecha2's
        ' date.
        MonedaPredeterminada()
        Me.TextBox1.Focus()
    End Sub

    Sub Texto()
        Me.Label1.Text = "Desde Sucursal*"
        Label6.Text = "Hasta Sucursal*"
        Me.Label3.Text = "Desde Laboratorio*"
        Me.Label2.Text = "Hasta Laboratorio*"
        Label8.Text = "Desde Fecha"
        Label11.Text = "Hasta Fecha"
        Label38.Text = "Moneda*"
        Label39.Text = "Cotización"
        Me.GroupBox1.Text = "Tipo Precio"
        Me.RadioButton1.Text = "Costo"
        Me.RadioButton2.Text = "Venta"

        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "&Limpiar"

        Tool.SetToolTip(Me.cmdMostrar, "Muestra el Informe")
        Me.Tool.SetToolTip(Me.cmdLimpiar, "Limpia todos los criterios de seleccion")

        ' Escape closes the form through Salir; adding this again would make Salir run twice per
        ' key.
        AddHandler MyBase.KeyPress, AddressOf Salir
    End Sub
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters: Limpiar loads the default currency and rate, Texto sets captions and the
        ' Escape handler, and Configuraciones runs last so saved window state and colours override
        ' designer values.
        AsignarEventos(Me)
        Limpiar()
        Texto()
        Configuraciones()
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        ' Characters absent from StringCadena are swallowed by setting Tecla to 0, which sets
        ' Handled at the end. Enter (13) moves to the next field. '*' (42) opens the lookup only
        ' if it passes that filter.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox2.Focus()
        End If
        If Tecla = 42 Then
            ' Buscar_Tabla receives table, description column, key column, number column and
            ' dialog title. A non-zero Campo_clave_tablas means a row was picked: its key goes to
            ' Tag, its number to Text and its description to the label.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' The '*' itself is swallowed so it never reaches the text box.
            Tecla = 0
        End If

        If Tecla = 0 Then e.Handled = True

    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox3.Focus()
        End If

        If Tecla = 42 Then
            ' Same lookup pattern as TextBox1, filling the upper branch bound and Label30.
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal")
            If Campo_clave_tablas <> 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label30.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        'LABORATORIO
        Dim Tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox4.Focus()
        End If

        If Tecla = 42 Then
            ' CheckBox1 switches this bound between suppliers and laboratories. The supplier
            ' description is built in SQL from trimmed surname and first name.
            If CheckBox1.Checked Then
                Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor")
            Else
                Buscar_Tabla("LABORATORIO", "DESLABORATORIO", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio")
            End If
            If Campo_clave_tablas <> 0 Then
                TextBox3.Tag = Campo_clave_tablas
                TextBox3.Text = Campo_numero_tablas
                Label5.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        'LABORATORIO
        Dim Tecla As Short = Asc(e.KeyChar)

        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then Fecha1.Focus()
        End If

        If Tecla = 42 Then
            ' Same table choice as TextBox3, for the upper bound and Label4.
            If CheckBox1.Checked Then
                Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor")
            Else
                Buscar_Tabla("LABORATORIO", "DESLABORATORIO", "CODLABORATORIO", "NUMLABORATORIO", "Buscar Laboratorio")
            End If
            If Campo_clave_tablas <> 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True

    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Date fields have no character filter. Enter advances and '*' shows the control's own
        ' Mensaje text.
        If Tecla = 13 Then Fecha2.Focus()
        If Tecla = 42 Then
            Mensaje(Fecha1.Mensaje)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        If Tecla = 13 Then cmdMostrar.Focus()
        If Tecla = 42 Then
            Mensaje(Fecha2.Mensaje)
        End If
    End Sub

    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)

        ' Currency code field: same filter and lookup pattern, writing the currency key to
        ' TextBox19.Tag, which DecimalMoneda, MonedaCotizacion and MovimientoVenta read.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TxtMoneda1.Focus()
        End If
        If Tecla = 42 Then
            Buscar_Tabla("MONEDA", "DESMONEDA", "CODMONEDA", "NUMMONEDA", "Buscar Moneda")
            If Campo_clave_tablas <> 0 Then
                TextBox19.Tag = Campo_clave_tablas
                TextBox19.Text = Campo_numero_tablas
                Label12.Text = Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TxtMoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short = Asc(e.KeyChar)
        ' Only the StringCadena filter and Enter-to-Mostrar apply to the rate box; it has no
        ' lookup.
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then cmdMostrar.Focus()
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Key codes 38 and 40 are Up and Down. The arrows walk TextBox1, TextBox2, TextBox3,
        ' TextBox4, Fecha1 and Fecha2 in order, with Down from Fecha2 wrapping to TextBox1. Up
        ' from TextBox1 jumps to the rate box TxtMoneda1.
        Select Case e.KeyCode
            Case 38
                TxtMoneda1.Focus()
                e.Handled = True
            Case 40
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox1.Focus()
                e.Handled = True
            Case 40
                TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox2.Focus()
                e.Handled = True
            Case 40
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox3.Focus()
                e.Handled = True
            Case 40
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox4.Focus()
                e.Handled = True
            Case 40
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case 38
                Fecha1.Focus()
                e.Handled = True
            Case 40
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox19_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox19.KeyDown
        Select Case e.KeyCode
            Case 38
                ' The currency pair sits after the dates: Up from TextBox19 returns to Fecha2 and
                ' Down goes to TxtMoneda1.
                Fecha2.Focus()
                e.Handled = True
            Case 40
                TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TxtMoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case 38
                TextBox19.Focus()
                e.Handled = True
            Case 40
                ' Down from the rate box wraps to the first branch field, closing the cycle.
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' The filter is built only after all checks pass, so condiciones never holds ranges that
        ' Validaciones rejected.
        If Validaciones() Then
            ArmarCondicion()
            MovimientoVenta()
        End If
    End Sub
    Private Sub MovimientoVenta()
        ' Passed to the report data call as its index argument, always 0 from here.
        Dim indice As Byte = 0

        ' A new viewer is created per click, so each Mostrar opens a separate report window.
        Ver = New VerInformes
        If Not CheckBox1.Checked Then
            reporte = New Reportes.infTotalVentasValorizado
            ' canDecimales comes from DecimalMoneda, and GroupBox1.Tag carries the price type: 0
            ' for Costo, 1 for Venta.
            reporte.SetDataSource(informe.InfTotalVentasValorizado(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, _
                                                  TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, _
                                                  TextBox3.Text, Label5.Text, TextBox4.Text, Label4.Text, Fecha1.FechaCadena, _
                                                  Fecha2.FechaCadena, condiciones, indice, GroupBox1.Tag))
        Else
            reporte = New Reportes.infTotalVentasValorizado_Proveedor
            reporte.SetDataSource(informe.InfTotalVentasValorizado_Proveedor(TextBox19.Tag, Label12.Text, TxtMoneda1.Text, canDecimales, _
                                                  TextBox1.Text, Label18.Text, TextBox2.Text, Label30.Text, _
                                                  TextBox3.Text, Label5.Text, TextBox4.Text, Label4.Text, Fecha1.FechaCadena, _
                                                  Fecha2.FechaCadena, condiciones.Replace("L.NUMLABORATORIO", "PR.NUMPROVEEDOR"), indice, GroupBox1.Tag))
        End If
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub
    Private Sub ArmarCondicion()
        ' Every fragment starts with "AND " and ends with a space so fragments concatenate. Single
        ' quotes in typed codes are doubled for SQL string literals. Example: branch from "01"
        ' with an empty upper bound gives "AND S.NUMSUCURSAL >= '01' ".
        Condiciones = ""

        If Not TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' AND S.NUMSUCURSAL <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
        End If
        If Not TextBox1.Text.Trim.Length = 0 And TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL >= '" + TextBox1.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND S.NUMSUCURSAL <= '" + TextBox2.Text.Trim.Replace("'", "''") + "' "
        End If

        If Not TextBox3.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND L.NUMLABORATORIO >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' AND L.NUMLABORATORIO <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
        End If
        If Not TextBox3.Text.Trim.Length = 0 And TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND L.NUMLABORATORIO >= '" + TextBox3.Text.Trim.Replace("'", "''") + "' "
        End If
        If TextBox3.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND L.NUMLABORATORIO <= '" + TextBox4.Text.Trim.Replace("'", "''") + "' "
        End If
        ' Empty-text tests choose between both bounds, one bound or none. Limpiar fills both dates
        ' with today, so a date filter applies unless a date is cleared. Dates go through CAST to
        ' DATETIME using FechaCadena.
        If Not Fecha1.Text.Trim.Length = 0 And Not Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME) AND V.FECHAVENTA <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
        End If
        If Not Fecha1.Text.Trim.Length = 0 And Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA >= CAST('" + Fecha1.FechaCadena + "' AS DATETIME) "
        End If
        If Fecha1.Text.Trim.Length = 0 And Not Fecha2.Text.Trim.Length = 0 Then
            condiciones = condiciones & "AND V.FECHAVENTA <= CAST('" + Fecha2.FechaCadena + "' AS DATETIME) "
        End If
    End Sub
    Function Validaciones() As Boolean
        If Not TextBox1.Text.Trim.Length = 0 And Not TextBox2.Text.Trim.Length = 0 Then
            ' Bounds are compared as strings, not numbers. A check runs only when both bounds of a
            ' pair are filled.
            If TextBox1.Text > TextBox2.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox2.Focus()
                Return False
            End If
        End If

        If Not TextBox3.Text.Trim.Length = 0 And Not TextBox4.Text.Trim.Length = 0 Then
            If TextBox3.Text > TextBox4.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....")
                TextBox4.Focus()
                Return False
            End If
        End If

        ' Currency and rate are mandatory. The first failing check shows a message, focuses the
        ' offending field and returns False.
        If Me.TextBox19.Text.Trim = "" Then
            Mensaje("Debe ingresar una moneda para el informe")
            Me.TextBox19.Focus()
            Return False
        End If

        If Me.TxtMoneda1.Text.Trim = "" Then
            Mensaje("Debe ingresar una cotizacion")
            Me.TxtMoneda1.Focus()
            Return False
        End If

        ' Compares FechaDate values, not strings, and only when both dates have a non-empty
        ' FechaCadena.
        If Not Fecha1.FechaCadena = "" And Not Fecha2.FechaCadena = "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha desde debe ser Menor")
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True

    End Function
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated

        ' descripcion_rango fills the label from the table row whose number matches the text box
        ' for the current company, and its returned text is shown through Mensaje.
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label18, _
                    "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))

    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label30, _
                    "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo))
    End Sub
    Private Sub TextBox3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.Validated
        ' The table looked up follows CheckBox1, matching the choice used by the '*' lookup.
        If CheckBox1.Checked Then
            Mensaje(funcion.descripcion_rango(Me.TextBox3, Me.Label5, _
                   "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo))
        Else
            Mensaje(funcion.descripcion_rango(Me.TextBox3, Me.Label5, _
                   "NUMLABORATORIO", "LABORATORIO", "DESLABORATORIO", EmpCodigo))
        End If
    End Sub
    Private Sub TextBox4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        If CheckBox1.Checked Then
            Mensaje(funcion.descripcion_rango(Me.TextBox4, Me.Label4, _
               "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO) + ' ' + RTRIM(NOMBRE)", EmpCodigo))
        Else
            Mensaje(funcion.descripcion_rango(Me.TextBox4, Me.Label4, _
               "NUMLABORATORIO", "LABORATORIO", "DESLABORATORIO", EmpCodigo))
        End If
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha1.Mensaje)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Mensaje(Fecha2.Mensaje)
    End Sub

    Private Sub TextBox19_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox19.Validated
        ' Validates the typed currency number and fills Label12. An emptied field falls back to
        ' the default currency; otherwise decimals are set before the rate so TxtMonedaDecimales
        ' is in place before TextoSQL writes the rate.
        Mensaje(funcion.validacion_codigo_tabla_dependiente( _
                                Me.cmdMostrar, Me.TextBox19, Me.Label12, _
                                "CODMONEDA", "MONEDA", "DESMONEDA", _
                                "NUMMONEDA", EmpCodigo))
        If Me.TextBox19.Text = "" Then
            MonedaPredeterminada()
        Else
            DecimalMoneda()
            MonedaCotizacion()
        End If
    End Sub

    Private Sub MonedaPredeterminada()
        Try
            Dim Tabla As New DataTable
            ' Reads the default currency for the company, ranked by PRIORIDAD, and uses its first
            ' row. No rows or a failed query raises into the empty Catch.
            Tabla = funcion.Predeterminado("CODMONEDA", "NUMMONEDA", "DESMONEDA", _
                                            "MONEDA", EmpCodigo, "PRIORIDAD").Tables("Table")
            Me.TextBox19.Tag = Tabla.Rows(0)!CODMONEDA
            Me.TextBox19.Text = Tabla.Rows(0)!NUMMONEDA
            Me.Label12.Text = Tabla.Rows(0)!DESMONEDA
            DecimalMoneda()
            MonedaCotizacion()
        Catch
        Finally
            ' The warning depends only on TextBox19 still being empty, so an error after the
            ' number was written shows no warning.
            If Me.TextBox19.Text = "" Then
                Mensaje("No existe una moneda predeterminada, por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub MonedaCotizacion()
        Try
            Dim Tabla As New DataTable
            ' Cleared first so a failed or empty rate lookup leaves the box empty and triggers the
            ' warning below.
            Me.TxtMoneda1.Text = ""
            ' The rate is fetched for the selected currency key at Fecha2's date, and
            ' COTIZACION1VENTA from the first row is written through TextoSQL.
            Tabla = funcion.Moneda_Cotizacion(EmpCodigo, _
                                              Me.TextBox19.Tag, _
                                              Me.Fecha2.FechaCadena).Tables("Table")
            Me.TxtMoneda1.TextoSQL(Tabla.Rows(0)!COTIZACION1VENTA)
        Catch ex As Exception
        Finally
            ' Warns when the box is empty or its text compares equal to zero, naming the end date
            ' that was used.
            If Me.TxtMoneda1.Text = "" OrElse Me.TxtMoneda1.Text = 0 Then
                Mensaje("No existe una cotización cargada para la fecha " + Me.Fecha2.FechaCadena + " , por favor ingrese una")
            End If
        End Try
    End Sub

    Private Sub DecimalMoneda()
        ' Two separate settings: the rate box's input decimals follow the company's
        ' DecimalPrincipal flag, while canDecimales follows the currency's own DECIMALES value.
        If Not funcion.DecimalPrincipal(EmpCodigo) Then
            Me.TxtMoneda1.TxtMonedaDecimales = 0
        Else
            Me.TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        End If
        If funcion.Descripcion_Tabla("DECIMALES", "MONEDA", "CODMONEDA", Me.TextBox19.Tag, EmpCodigo) = "0" Then
            canDecimales = 0
        Else
            canDecimales = CANDECIMALESIMPORTE
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            Label3.Text = "Desde Proveedor*"
            Label2.Text = "Hasta Proveedor*"
            ' Both branches clear the range codes, Tags and labels, because codes chosen from one
            ' table do not apply to the other. Tag 0 matches the no-selection value used by the
            ' lookups.
            TextBox3.Tag = 0
            TextBox3.Text = ""
            TextBox4.Tag = 0
            TextBox4.Text = ""
            Label5.Text = ""
            Label4.Text = ""
        Else
            Label3.Text = "Desde Laboratorio*"
            Label2.Text = "Hasta Laboratorio*"
            TextBox3.Tag = 0
            TextBox3.Text = ""
            TextBox4.Tag = 0
            TextBox4.Text = ""
            Label5.Text = ""
            Label4.Text = ""
        End If
    End Sub

    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged, RadioButton2.CheckedChanged
        ' The price type follows the raising button's Text as set in Texto: "Costo" gives 0 and
        ' anything else gives 1.
        If sender.Text = "Costo" Then
            Me.GroupBox1.Tag = 0
        Else
            Me.GroupBox1.Tag = 1
        End If
    End Sub
End Class
End Namespace

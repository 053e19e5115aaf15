' Builds a window that collects branch, seller, date and amount ranges and shows a card-commission
' report for sellers or supervisors. On load the form sets its captions, clears the inputs and
' restores its window state and gradient colors from ElriVo.xml beside the executable. On closing
' it writes them back. Keyboard handlers move focus through the fields in a fixed loop and open
' lookups with '*'. The Mostrar button runs Validaciones, then ArmarCondicion, which fills the
' shared condicion and tipo fields that the two report methods read.
Imports System.IO
Imports System.Xml
Imports System.Reflection

Namespace Stock
Partial Public Class RangoComisionVendedorTarjetas
    ''' <summary>
    ''' condicion holds the SQL filter fragments built by ArmarCondicion and passed to both report
    ''' methods; it is rebuilt from empty on each Mostrar click.
    ''' </summary>
    Dim condicion, condicionDevolucion As String
    ''' <summary>
    ''' Color1 and Color2 hold the color names taken in ColorChanged; _Closing writes them into the
    ''' ElriVo.xml entries ending in "Color1" and "Color2".
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' tipo is set by ArmarCondicion: 0 when RadioButton1 (Vendedor) is checked, otherwise 1, and
    ''' it selects the report that cmdMostrar_Click runs.
    ''' </summary>
    Dim tipo As Long
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        ' Change the color of the control on the form, forcing the redraw to occur.
        Me.Refresh()
        ' Color.Name gives a known name such as "Red" for named colors, and that is the form
        ' Color.FromName reads back in Configuraciones.
        Color1 = TopLeftColor.Color.Name.ToString()
        Color2 = BottomRightColor.Color.Name.ToString()
    End Sub

    ''' <summary>
    ''' Paints the whole client area with a diagonal gradient from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right, in place of the plain back color.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Dim bs As Brush

        ' The empty Catch discards drawing errors, such as the exception LinearGradientBrush
        ' raises for a zero-sized client rectangle while the form is minimized.
        Try
            bs = New System.Drawing.Drawing2D.LinearGradientBrush(ClientRectangle, TopLeftColor.Color, BottomRightColor.Color, Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(bs, ClientRectangle)

        Catch
        Finally
            ' The brush holds a GDI+ resource, so it is released here whether the fill worked or
            ' not.
            If Not bs Is Nothing Then bs.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient depends on ClientRectangle, so a resize needs a full repaint or the old
    ''' gradient would stay stretched or cut off.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the executing assembly. Under configuration/Usuario, it
    ''' uses the "add" entries keyed by the form name (value "1" means maximized), form name +
    ''' "Color1" and form name + "Color2". A missing file or node throws out of the Load handler.
    ''' </summary>
    Private Sub Configuraciones()
        ' The settings file is found next to the executing assembly, not in the working directory,
        ' so it is the same file whichever folder the program starts from.
        Dim asm As Assembly = Assembly.GetExecutingAssembly
        Dim A As String
        Dim b As String = asm.Location
        A = b
        A = Path.GetDirectoryName(b)
        Dim DocViene As FileInfo = New FileInfo(A + "\" + "ElriVo.xml")
        Dim XmlBD As New XmlDocument
        XmlBD.Load(DocViene.FullName)

        ' Only existing "add" entries are read; if no entry matches this form's name, the
        ' designer's window state and colors stay in effect.
        For Each XmlNod As XmlNode In XmlBD.Item("configuration").Item("Usuario")
            If XmlNod.Name = "add" Then
                If XmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If XmlNod.Attributes.GetNamedItem("value").Value = "1" Then
                        WindowState = FormWindowState.Maximized
                    Else
                        WindowState = FormWindowState.Normal
                    End If
                End If

                If XmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Color.FromName(XmlNod.Attributes.GetNamedItem("value").Value.ToString)
                End If

                If XmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Color.FromName(XmlNod.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Mirrors Configuraciones: it reloads ElriVo.xml, updates only the entries keyed by this
    ''' form's name and saves the file. Entries that are missing are not created, so a form without
    ''' entries keeps nothing between runs.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim asm As Assembly = Assembly.GetExecutingAssembly
        Dim A As String
        Dim b As String = asm.Location
        A = b
        A = Path.GetDirectoryName(b)
        Dim DocViene As FileInfo = New FileInfo(A + "\" + "ElriVo.xml")
        Dim XmlBD As New XmlDocument
        XmlBD.Load(DocViene.FullName)

        For Each XmlNod As XmlNode In XmlBD.Item("configuration").Item("Usuario")
            If XmlNod.Name = "add" Then
                If XmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Normal and Minimized both store "0"; only Maximized stores "1", matching the
                    ' single test in Configuraciones.
                    If Not WindowState = FormWindowState.Maximized Then
                        XmlNod.Attributes.GetNamedItem("value").Value = "0"
                    Else
                        XmlNod.Attributes.GetNamedItem("value").Value = "1"
                    End If
                End If

                If XmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    XmlNod.Attributes.GetNamedItem("value").Value = Color1
                End If

                If XmlNod.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    XmlNod.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' The whole document is saved, so entries for other forms are written back as they were
        ' read.
        XmlBD.Save(DocViene.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's own KeyPress in Texto; character code 27 is Esc, which closes the
    ''' form and so runs _Closing.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 27 Then
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns every filter to its start state. Both dates are reset, then Fecha2 is set to today,
    ''' so a default run has only an upper date bound.
    ''' </summary>
    Private Sub Limpiar()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        Label2.Text = ""
        Label4.Text = ""
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TxtMoneda1.Text = ""
        TxtMoneda2.Text = ""
        RadioButton1.Checked = True
        Fecha2.Text = Now.ToShortDateString()
        ' Clears the key left by an earlier MdBuscador lookup, because the KeyPress handlers test
        ' it for 0 to decide whether a lookup picked a row.
        MdBuscador.Campo_clave_tablas = 0
        ' TextBox9 (Desde Sucursal) is the first field of the focus loop.
        TextBox9.Focus()
    End Sub

    ''' <summary>
    ''' Sets the captions, tooltips and the decimal places of both amount fields, and attaches
    ''' Salir. It runs once from _Load, so the handler is attached only once.
    ''' </summary>
    Private Sub Texto()
        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label1.Text = "Desde Vendedor"
        Label3.Text = "Hasta Vendedor"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"
        Label5.Text = "Importe Millón"
        Label6.Text = "Importe Plus"
        Label7.Text = "Descripción Importe"
        RadioButton1.Text = "Vendedor"
        RadioButton2.Text = "Supervisor"
        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        AddHandler KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Order matters: Texto and Limpiar set the default captions and values first, and
    ''' Configuraciones runs last so the saved window state and colors replace the designer's
    ''' values.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    ''' <summary>
    ''' Validaciones stops the run on an inverted range. ArmarCondicion must run before either
    ''' report method because it sets condicion and tipo, which both read.
    ''' </summary>
    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        If Validaciones() Then
            ArmarCondicion()
            If tipo = 0 Then
                infRangoComisionVendedor()
            Else
                infRangoComisionSupervisor()
            End If
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()
    End Sub

    ''' <summary>
    ''' Characters not found in StringCadena are set to 0 and swallowed through e.Handled. Enter
    ''' (13) moves to TextBox2. '*' (42) opens the seller lookup and fills the key, number and
    ''' description.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then
            TextBox2.Focus()
        End If

        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            ' A key of 0 means the lookup closed without a choice, so the field keeps its old
            ' value.
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox1.Tag = MdBuscador.Campo_clave_tablas
                TextBox1.Text = MdBuscador.Campo_numero_tablas
                Label2.Text = MdBuscador.Campo_descripcion_tablas
            End If
            ' Setting Tecla to 0 keeps the '*' itself from being typed into the box.
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Same pattern as TextBox1 for the upper seller bound; Enter moves on to Fecha1.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then
            Fecha1.Focus()
        End If

        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = 0 Then
                TextBox2.Tag = MdBuscador.Campo_clave_tablas
                TextBox2.Text = MdBuscador.Campo_numero_tablas
                Label4.Text = MdBuscador.Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Only StringCadena characters are accepted here. Enter jumps straight to cmdMostrar because
    ''' TextBox3 is the last input in the loop.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress

        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then
            cmdMostrar.Focus()
        End If

        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Lower branch bound. Enter goes to TextBox10, and '*' opens the branch (SUCURSAL) lookup.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        End If
        If Tecla = 13 Then TextBox10.Focus()

        If Tecla = 42 Then
            MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not MdBuscador.Campo_clave_tablas = "0" Then
                TextBox9.Tag = MdBuscador.Campo_clave_tablas
                TextBox9.Text = MdBuscador.Campo_numero_tablas
                Label18.Text = MdBuscador.Campo_descripcion_tablas
            End If
            Tecla = 0
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Upper branch bound. The Enter and '*' handling sits in the Else branch, so it runs only for
    ''' characters that StringCadena allows. Enter continues to TextBox1.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(Tecla)) = 0 Then
            Tecla = 0
        Else
            If Tecla = 13 Then TextBox1.Focus()

            If Tecla = 42 Then
                MdBuscador.Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Not MdBuscador.Campo_clave_tablas = "0" Then
                    TextBox10.Tag = MdBuscador.Campo_clave_tablas
                    TextBox10.Text = MdBuscador.Campo_numero_tablas
                    Label20.Text = MdBuscador.Campo_descripcion_tablas
                End If
                Tecla = 0
            End If
        End If
        If Tecla = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Date fields get no character filter. Enter advances, and '*' shows the control's own Mensaje
    ''' text.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then
            Fecha2.Focus()
        End If
        If Tecla = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub

    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then TxtMoneda1.Focus()

        If Tecla = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Enter moves from the first amount to the second; other keys are left to the control.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then TxtMoneda2.Focus()
    End Sub
    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim Tecla As Short
        Tecla = Asc(e.KeyChar)
        If Tecla = 13 Then TextBox3.Focus()
    End Sub
    ''' <summary>
    ''' The arrow keys follow the same loop as Enter in both directions: TextBox9, TextBox10,
    ''' TextBox1, TextBox2, Fecha1, Fecha2, TxtMoneda1, TxtMoneda2, TextBox3, then back to TextBox9.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox10.Focus()
                ' Handled stops the text box from also processing the arrow after focus has moved.
                e.Handled = True
            Case Keys.Down
                TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox1.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub

    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox3.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub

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
    ''' <summary>
    ''' Down wraps from the last field to TextBox9 and Up wraps from TextBox9 back to TextBox3, so
    ''' the loop has no end.
    ''' </summary>
    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TxtMoneda2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Each range box, when it loses focus, passes itself, its description label, the number, table
    ''' and description columns and EmpCodigo to funcion.descripcion_rango, and Mensaje shows
    ''' whatever that returns.
    ''' </summary>
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        Mensaje(funcion.descripcion_rango(TextBox1, Label2, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(TextBox2, Label4, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub

    ''' <summary>
    ''' Shows the date control's own Mensaje text after validation, as the '*' key does.
    ''' </summary>
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Checks that no range is inverted and stops at the first failure, moving focus to the bad
    ''' upper bound. A range with one blank end always passes.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            ' Branch and seller numbers are compared as text, not numbers, so "A05" is below "A10"
            ' and the order follows the characters from the left.
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox10.Focus()
                Return False
            End If
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            If TextBox2.Text < TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox2.Focus()
                Return False
            End If
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Dates are compared as DateTime values, so they are checked only when both
            ' FechaCadena strings are non-empty.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside a quoted SQL literal; for example "AB'C"
    ''' becomes "AB''C".
    ''' </summary>
    Private Function Literal(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Builds condicion from blank or filled bounds. Each fragment starts with "AND", and with all
    ''' fields blank condicion stays empty. Example: TextBox1 = "5" and TextBox2 blank give "AND
    ''' V.NUMVENDEDOR &gt;= '5'".
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        'RANGOS
        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & Literal(TextBox1.Text) & "' AND V.NUMVENDEDOR <= '" & Literal(TextBox2.Text) & "' "
        End If

        If TextBox1.Text.Length <> 0 And TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & Literal(TextBox1.Text) & "'"
        End If

        If TextBox1.Text.Length = 0 And TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR <= '" & Literal(TextBox2.Text) & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Literal(TextBox9.Text) & "' AND S.NUMSUCURSAL <= '" & Literal(TextBox10.Text) & "' "
        End If

        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & Literal(TextBox9.Text) & "'"
        End If

        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & Literal(TextBox10.Text) & "' "
        End If

        'FECHAS
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' The times 00:00:00 and 23:59:59 make both days whole, so sales made at any time on
            ' the end date are included. FechaCadena is put in the SQL as it stands, without
            ' Literal.
            condicion = condicion & "AND VE.FECHAVENTA  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND VE.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND VE.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If

        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND VE.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If

        ' tipo is set here and not in cmdMostrar_Click, so a report always matches the radio
        ' button at the moment the condition was built.
        If RadioButton1.Checked = True Then
            tipo = 0
        Else
            tipo = 1
        End If
    End Sub

    ''' <summary>
    ''' CheckBox1 chooses the detail layout (checked) or the summary layout. The data comes from
    ''' informe.infComisionVendedorTarjeta, which gets the raw ranges, their descriptions, both
    ''' amounts, condicion and TextBox3.
    ''' </summary>
    Private Sub infRangoComisionVendedor()

        Ver = New VerInformes
        If CheckBox1.Checked = False Then
            reporte = New Reportes.infComisionVendedorTarjetaResumen
        Else
            reporte = New Reportes.infComisionVendedorTarjetaDetalle
        End If
        reporte.SetDataSource(informe.infComisionVendedorTarjeta(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, TextBox1.Text, TextBox2.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text))
        ' The viewer is set to hide the group tree and to open maximized. Each click creates a new
        ' VerInformes, so several reports can be open at once.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Supervisor variant: one fixed layout, with only the first amount and with
    ''' condicionDevolucion passed in place of TxtMoneda2 and TextBox3.
    ''' </summary>
    Private Sub infRangoComisionSupervisor()

        Ver = New VerInformes
        reporte = New Reportes.infComisionSupervisor
        reporte.SetDataSource(informe.infComisionSupervisor(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, TextBox1.Text, TextBox2.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, condicionDevolucion))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

End Class
End Namespace

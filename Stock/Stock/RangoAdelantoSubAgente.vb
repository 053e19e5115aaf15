' Collects branch, supplier, advance-date, recording-date, status and operation criteria, turns
' them into SQL filter text, and shows an advances report or exports it to a spreadsheet.
' ArmarCondicion builds two AND-prefixed strings: condicion covers advance, supplier and status
' columns, and condicionVenta covers branch and sale columns. infRangoComisionSubAgente passes
' both strings, with the raw range values, to informe.infRangoAdelantoSubAgente and shows the
' result in a Crystal Reports viewer, while InformeExcel sends the same data through
' CreaObjetoExcel. The report path runs Validaciones before it builds the filters. On load the
' form sets captions and defaults and then applies the window state and gradient colours read from
' ElriVo.xml, which _Closing writes back. Keyboard handlers move focus with Enter and the arrow
' keys, filter keystrokes against StringCadena and open lookups with '*'.
Imports System.Xml
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Reflection
Imports System.IO
Imports Microsoft.Office.Interop
Namespace Stock
Partial Public Class RangoAdelantoSubAgente
    ''' <summary>
    ''' Filled by ArmarCondicion with AND-prefixed SQL on the P, AD and CD columns, and passed
    ''' unchanged to the query call.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' Same form as condicion but for the S and V columns, including the sale-date and
    ''' recording-date bounds.
    ''' </summary>
    Dim condicionVenta As String
    ''' <summary>
    ''' Colour name of TopLeftColor as last recorded by ColorChanged; _Closing stores it under the
    ''' key Name+"Color1", and Color2 likewise under Name+"Color2".
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    Dim tipo As Long
    Dim candecimales As Integer
    ''' <summary>
    ''' Holds the data set last fetched by InformeExcel for the spreadsheet export.
    ''' </summary>
    Dim ds As New DataSet
    ''' <summary>
    ''' Repaints first so OnPaintBackground redraws with the new colours, then keeps the colour
    ''' names for _Closing to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub

    ''' <summary>
    ''' Fills the whole client area with a diagonal gradient running from TopLeftColor at the
    ''' top-left corner to BottomRightColor at the bottom-right; the brush is disposed in Finally
    ''' whether or not the fill succeeds.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim Brocha As Brush
        Try
            Brocha = New _
            System.Drawing.Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
               Me.TopLeftColor.Color, _
               Me.BottomRightColor.Color, _
               Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)
            e.Graphics.FillRectangle(Brocha, Me.ClientRectangle)
        Catch
        Finally
            If Not Brocha Is Nothing Then
                Brocha.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A resize changes ClientRectangle, so the gradient must be laid out again; Refresh forces a
    ''' full repaint.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Reads ElriVo.xml beside the executing assembly. Only add elements under
    ''' configuration/Usuario are read. The key equal to the form Name holds "1" for maximised; any
    ''' other value means normal. The keys Name+"Color1" and Name+"Color2" hold colour names. A
    ''' missing file or missing element raises an exception out of Load.
    ''' </summary>
    Private Sub Configuraciones()

        ' ElriVo.xml is looked for in the folder of the running assembly, not in the current
        ' working directory.
        Dim assemblyPosition As [Assembly] = System.Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = assemblyPosition.Location
        Dim Salida = Ruta
        Salida = Path.GetDirectoryName(Ruta)

        Dim ArchivoFoxs As System.IO.FileInfo
        ArchivoFoxs = New System.IO.FileInfo(Salida & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(ArchivoFoxs.FullName)
        ' Every child of configuration/Usuario is visited; one node matches at most one of the
        ' three keys, because the colour keys carry a suffix the plain name lacks.
        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then

                ' Example: for a form named F, key "F" with value "1" maximises it; "0" or any
                ' other value gives a normal window.
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    If node.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    TopLeftColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    BottomRightColor.Color = Global.Funcion.Funcion.AColor(node.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Next

    End Sub
    ''' <summary>
    ''' Writes the window state and colours back to ElriVo.xml. Only keys already in the file are
    ''' updated; none are added.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' The file is read again at close, so every entry whose key does not belong to this form
        ' is written back as it stands.
        Dim assemblyPosition As [Assembly] = System.Reflection.Assembly.GetExecutingAssembly
        Dim Ruta As String = assemblyPosition.Location
        Dim Salida = Ruta
        Salida = Path.GetDirectoryName(Ruta)

        Dim ArchivoFoxs As System.IO.FileInfo
        ArchivoFoxs = New System.IO.FileInfo(Salida & "\ElriVo.xml")
        Dim doc As New XmlDocument()
        doc.Load(ArchivoFoxs.FullName)
        For Each node As XmlNode In doc("configuration")("Usuario")
            If node.Name = "add" Then

                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString() Then
                    ' Only Maximized is stored as "1"; Minimized is stored as "0", the same as
                    ' Normal, so the form reopens in a normal window.
                    If Me.WindowState = FormWindowState.Maximized Then
                        node.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        node.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color1" Then
                    node.Attributes.GetNamedItem("value").Value = Color1
                End If
                If node.Attributes.GetNamedItem("key").Value = Me.Name.ToString + "Color2" Then
                    node.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Next
        ' Save overwrites the file in place; there is no Try here, so a failure to write raises
        ' out of the Closing handler.
        doc.Save(ArchivoFoxs.FullName)
    End Sub
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character code 27 is Escape.
        Dim key As Short = Asc(e.KeyChar)
        ' Texto attaches Salir to the form's KeyPress, so an Escape seen by the form closes it.
        If key = 27 Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Restores the defaults: empty ranges and descriptions, advance dates from the first of the
    ''' current month to today, recording dates with no start and today as the end, RadioButton5
    ''' checked and RadioButton1, 3, 4 and 6 unchecked.
    ''' </summary>
    Private Sub Limpiar()
        TextBox9.Text = ""
        TextBox10.Text = ""
        Label18.Text = ""
        Label20.Text = ""
        Fecha1.ResetText()
        Fecha2.ResetText()
        TextBox4.Text = ""
        TextBox5.Text = ""
        Label10.Text = ""
        Label31.Text = ""
        TextBox1.Text = ""
        TextBox2.Text = ""
        RadioButton1.Checked = False
        RadioButton3.Checked = False
        RadioButton4.Checked = False
        RadioButton5.Checked = True
        RadioButton6.Checked = False
        ' Str puts a leading space before a positive number, so LTrim removes it; months below 10
        ' get a leading zero, so month 3 gives "01/03/" and month 11 gives "01/11/", each followed
        ' by the year.
        Fecha1.Text = "01/" + IIf(Now.Month < 10, "0" + LTrim(Str(Now.Month)), LTrim(Str(Now.Month))) + "/" + LTrim(Str(Now.Year))
        Fecha2.Text = Now.ToShortDateString
        Fecha3.ResetText()
        Fecha4.ResetText()
        Fecha4.Text = Now.ToShortDateString
        ' Clears the last lookup result so a stale key cannot be copied into a field by a later
        ' lookup.
        Campo_clave_tablas = 0
        TextBox9.Focus()
    End Sub
    ''' <summary>
    ''' Sets captions, access keys (the letter after &amp; becomes the shortcut) and tooltips, and
    ''' attaches the Escape handler.
    ''' </summary>
    Private Sub Texto()

        Label17.Text = "Desde Sucursal"
        Label19.Text = "Hasta Sucursal"
        Label41.Text = "Desde Fecha"
        Label43.Text = "Hasta Fecha"

        cmdMostrar.Text = "&Mostrar"
        cmdLimpiar.Text = "Li&mpiar"

        Tool1.SetToolTip(cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(cmdLimpiar, "Limpia la pantalla")
        ' AddHandler adds one more subscription on each call; Texto runs once from _Load, so Salir
        ' is attached once.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub
    ''' <summary>
    ''' Order matters: Limpiar sets the defaults before Configuraciones runs, so the stored window
    ''' state and colours are applied on top of them.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Filters are rebuilt only after validation passes; a rejected range shows a message and
        ' no report, and it leaves condicion and condicionVenta as the previous run built them.
        If Validaciones() Then
            ArmarCondicion()
            infRangoComisionSubAgente()
        End If
    End Sub

    Private Sub cmdLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLimpiar.Click
        Limpiar()

    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then key = 0
        If key = 13 Then TextBox5.Focus()
        If key = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Any character not in StringCadena is zeroed and swallowed, so Enter and '*' act only if
    ''' StringCadena contains them.
    ''' </summary>
    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then key = 0
        If key = 13 Then TextBox10.Focus()
        ' '*' (42) opens the branch lookup; the chosen row comes back in Campo_clave_tablas,
        ' Campo_numero_tablas and Campo_descripcion_tablas, and a key of "0" means nothing was
        ' picked.
        If key = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> "0" Then
                ' The key goes to Tag, the visible number to Text and the description to the label
                ' beside the box.
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas
            End If
            ' Zeroing the key swallows the '*' so it never appears in the box.
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then Fecha1.focus()
            If key = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas
                End If
                key = 0
            End If
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim key As Short = Asc(e.KeyChar)

        If key = 13 Then Fecha2.Focus()
        ' '*' shows whatever message the date control currently holds.
        If key = 42 Then Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then TextBox5.Focus()
        If key = 42 Then Mensaje(Fecha2.Mensaje, Nothing)
    End Sub

    ''' <summary>
    ''' Up and Down arrows walk a ring: TextBox9, TextBox10, Fecha1, Fecha2, TextBox5, TextBox4,
    ''' then Fecha3, with TextBox1 up to textbox21, TextBox1 down to TextBox2 and TextBox2 down to
    ''' TextBox9; Handled stops the box from also acting on the arrow.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                TextBox9.focus()
                e.Handled = True
            Case Keys.Down
                Fecha1.focus()
                e.Handled = True
        End Select

    End Sub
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
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha1.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox5.Focus()
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' On leaving the box, descripcion_rango looks up the branch number, writes its description
    ''' into Label18 and returns a message, which is shown.
    ''' </summary>
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(TextBox9, Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(TextBox10, Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub
    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' Returns False at the first bad pair after showing a message and focusing the upper-bound
    ''' field; each check applies only when both ends are filled. Branch and supplier bounds are
    ''' compared as text, the same way the SQL compares the quoted values: "10" sorts before "9", so
    ''' a range from 9 to 10 is rejected.
    ''' </summary>
    Public Function Validaciones() As Boolean
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            If TextBox10.Text < TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox10.Focus()
                Return False
            End If
        End If
        ' TextBox5 is the lower supplier bound and TextBox4 the upper one, the reverse of their
        ' numbering.
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            If TextBox4.Text < TextBox5.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                TextBox4.Focus()
                Return False
            End If
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            ' Dates are compared through FechaDate, so their order does not depend on how the date
            ' text sorts.
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Fecha2.Focus()
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Builds both strings from empty; each fragment starts with AND so the query can append it
    ''' after its own conditions. Typed numbers have single quotes doubled before being placed in
    ''' SQL literals.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicionVenta = ""

        ' A missing bound leaves that side open, e.g. TextBox9 "5" with TextBox10 empty gives "AND
        ' S.NUMSUCURSAL >= '5'".
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length <> 0 Then
            condicionVenta = condicionVenta + "AND S.NUMSUCURSAL >= '" & TextBox9.Text.Replace("'", "''") & "' AND S.NUMSUCURSAL <= '" & TextBox10.Text.Replace("'", "''") & "' "
        End If
        If TextBox9.Text.Length <> 0 And TextBox10.Text.Length = 0 Then
            condicionVenta = condicionVenta + "AND S.NUMSUCURSAL >= '" & TextBox9.Text.Replace("'", "''") & "'"
        End If
        If TextBox9.Text.Length = 0 And TextBox10.Text.Length <> 0 Then
            condicionVenta = condicionVenta + "AND S.NUMSUCURSAL <= '" & TextBox10.Text.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion + "AND P.NUMPROVEEDOR >= '" & TextBox5.Text.Replace("'", "''") & "' AND P.NUMPROVEEDOR <= '" & TextBox4.Text.Replace("'", "''") & "' "
        End If
        If TextBox5.Text.Length <> 0 And TextBox4.Text.Length = 0 Then
            condicion = condicion + "AND P.NUMPROVEEDOR >= '" & TextBox5.Text.Replace("'", "''") & "'"
        End If
        If TextBox5.Text.Length = 0 And TextBox4.Text.Length <> 0 Then
            condicion = condicion + "AND P.NUMPROVEEDOR <= '" & TextBox4.Text.Replace("'", "''") & "' "
        End If
        ' Advance dates cover whole days, from 00:00:00 on Fecha1 to 23:59:59 on Fecha2; the same
        ' two dates filter V.FECHAVENTA below, so one date range applies to advances and to sales.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND AD.FECHAADELANTO  >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND AD.FECHAADELANTO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicion = condicion + "AND AD.FECHAADELANTO >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicion = condicion + "AND AD.FECHAADELANTO <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            condicionVenta = condicionVenta + "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena = "" Then
            condicionVenta = condicionVenta + "AND V.FECHAVENTA >= CAST('" & Fecha1.FechaCadena & " 00:00:00 ' AS DATETIME) "
        End If
        If Fecha1.FechaCadena = "" And Fecha2.FechaCadena <> "" Then
            condicionVenta = condicionVenta + "AND V.FECHAVENTA <= CAST('" & Fecha2.FechaCadena & " 23:59:59 ' AS DATETIME) "
        End If
        ' Both recording bounds are built even when Fecha3 or Fecha4 is empty; they are used only
        ' when the matching date is present.
        Dim FechaGra1 As String
        Dim FechaGra2 As String
        ' Recording bounds are the date text, a space, then the time picker's text. An unticked
        ' picker uses the start or end of the day instead.
        FechaGra1 = Fecha3.FechaCadena + " " + IIf(textbox20.Checked, textbox20.Text, "00:00:00")
        FechaGra2 = Fecha4.FechaCadena + " " + IIf(textbox21.Checked, textbox21.Text, "23:59:59")

        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena <> "" Then
            ' BETWEEN includes both ends, so a sale recorded exactly at FechaGra2 is kept.
            condicionVenta = condicionVenta + " AND V.FECGRA BETWEEN CAST('" & FechaGra1 & "' AS DATETIME ) AND CAST('" & FechaGra2 & "' AS DATETIME ) "
        End If
        If Fecha3.FechaCadena <> "" And Fecha4.FechaCadena = "" Then
            condicionVenta = condicionVenta + " AND  V.FECGRA  >= CAST('" & FechaGra1 & "' AS DATETIME ) "
        End If
        If Fecha3.FechaCadena = "" And Fecha4.FechaCadena <> "" Then
            condicionVenta = condicionVenta + " AND V.FECGRA   <= CAST('" & FechaGra2 & "' AS DATETIME ) "
        End If
        ' RadioButton1 and RadioButton3 choose CODSECUENCIA = 0 or > 0, and RadioButton6, 9 and 2
        ' choose which status column must be 1. E.g. RadioButton3 with RadioButton9 gives " AND
        ' AD.ESTADOGIROS = 1 AND AD.CODSECUENCIA > 0 ", and the RadioButton9 block below adds the
        ' CELGIRO test.
        If RadioButton1.Checked And RadioButton6.Checked Then
            condicion += " AND AD.ESTADO = 1 AND AD.CODSECUENCIA = 0 "
        ElseIf RadioButton1.Checked And RadioButton9.Checked Then
            condicion += " AND AD.ESTADOGIROS = 1 AND AD.CODSECUENCIA = 0 "
        ElseIf RadioButton1.Checked And RadioButton2.Checked Then
            condicion += " AND AD.ESTADOMINI = 1 AND AD.CODSECUENCIA = 0 "
        End If
        If RadioButton3.Checked And RadioButton6.Checked Then
            condicion += " AND AD.ESTADO = 1 AND AD.CODSECUENCIA > 0 "
        ElseIf RadioButton3.Checked And RadioButton9.Checked Then
            condicion += " AND AD.ESTADOGIROS = 1 AND AD.CODSECUENCIA > 0 "
        ElseIf RadioButton3.Checked And RadioButton2.Checked Then
            condicion += " AND AD.ESTADOMINI = 1 AND AD.CODSECUENCIA > 0 "
        End If
        ' RadioButton4 requires all three status columns to be 0 and adds no sequence condition.
        If RadioButton4.Checked Then
            condicion += " AND AD.ESTADO = 0 AND AD.ESTADOGIROS = 0 AND AD.ESTADOMINI = 0 "
        End If
        ' RadioButton8 combined with RadioButton1 or 3 accepts a row when any one of the three
        ' status flags is 1.
        If RadioButton8.Checked And RadioButton1.Checked Then
            condicion += " AND AD.CODSECUENCIA = 0  AND (AD.ESTADO = 1 OR AD.ESTADOGIROS = 1 OR AD.ESTADOMINI = 1)"
        End If
        If RadioButton8.Checked And RadioButton3.Checked Then
            condicion += "  AND AD.CODSECUENCIA > 0 AND (AD.ESTADO = 1 OR AD.ESTADOGIROS = 1 OR AD.ESTADOMINI = 1)"
        End If
        If RadioButton9.Checked Then
            ' ISNULL turns a missing CELGIRO into 0, so rows without a value are excluded along
            ' with those holding '0'.
            condicion += " AND ISNULL(P.CELGIRO,0) <> '0' "
        End If
        If RadioButton2.Checked Then
            condicion += " AND ISNULL(P.CELMINI,0) <> '0' "
        End If
        If TextBox1.Text <> "" Then
            ' Val reads only the leading numeric part: "12abc" becomes 12 and "abc" becomes 0, so
            ' text that is not numeric filters on 0 rather than being rejected.
            condicion += " AND CD.CODOPERACION = '" & Val(TextBox1.Text) & "' "
        End If
        If TextBox2.Text <> "" Then
            condicion += " AND CD.CODSECUENCIA = '" & Val(TextBox2.Text) & "' "
        End If
    End Sub

    ''' <summary>
    ''' sTipo tells the query which status column is selected: "1" for RadioButton6, "2" for
    ''' RadioButton9, "3" for RadioButton2 and "0" for none. The raw bounds, their description
    ''' labels and the date strings go along with both filters.
    ''' </summary>
    Private Sub infRangoComisionSubAgente()

        Ver = New VerInformes
        Dim sTipo As String
        If RadioButton6.Checked Then
            sTipo = "1"
        ElseIf RadioButton9.Checked Then
            sTipo = "2"
        ElseIf RadioButton2.Checked Then
            sTipo = "3"
        Else
            sTipo = "0"
        End If

        ' A new report and a new viewer are made on each call and shown without waiting, so
        ' earlier report windows stay open.
        reporte = New Reportes.infRangoAdelantosSubAgentes
        reporte.SetDataSource(informe.infRangoAdelantoSubAgente(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, condicionVenta, sTipo))
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()
    End Sub
    Private Sub TextBoX5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.Validated
        ' The supplier description is the trimmed surname, a comma and the trimmed first name,
        ' written into Label10.
        Mensaje(funcion.descripcion_rango(TextBox5, Label10, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBoX4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.Validated
        Mensaje(funcion.descripcion_rango(TextBox4, Label31, "NUMPROVEEDOR", "PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Fecha2.Focus()
                e.Handled = True
            Case Keys.Down
                TextBox4.Focus()
                e.Handled = True
        End Select
    End Sub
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
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then TextBox4.Focus()
        End If
        ' '*' opens the supplier lookup; a non-zero key fills Tag, Text and Label10, and the '*'
        ' itself is swallowed.
        If key = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox5.Tag = Campo_clave_tablas
                TextBox5.Text = Campo_numero_tablas
                Label10.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(key)) = 0 Then
            key = 0
        Else
            If key = 13 Then Fecha3.focus()
        End If
        If key = 42 Then
            Buscar_Tabla("PROVEEDOR", "RTRIM(APELLIDO)+ ', '+ RTRIM(NOMBRE)", "CODPROVEEDOR", "NUMPROVEEDOR", "Buscar Proveedor", "", "", "", "RUC", "Ruc", "NUMEROTOL", "Agente", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox4.Tag = Campo_clave_tablas
                TextBox4.Text = Campo_numero_tablas
                Label31.Text = Campo_descripcion_tablas
            End If
            key = 0
        End If
        If key = 0 Then e.Handled = True
    End Sub

    Private Sub TextBox5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged

    End Sub

    Private Sub TextBox3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged

    End Sub

    Private Sub TextBox10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox10.TextChanged

    End Sub
    ''' <summary>
    ''' Cancelling the file dialog leaves fileName empty, and only a message is shown. The query
    ''' uses condicion and condicionVenta as they stand and "" as the type, and Validaciones is not
    ''' run on this path.
    ''' </summary>
    Private Sub InformeExcel()
        Dim fileName As String
        fileName = ""
        If dlExportar.ShowDialog = DialogResult.OK Then
            fileName = dlExportar.FileName
        End If
        If fileName = "" Then
            Mensaje("No ha Seleccionado directorio para exportar", Nothing)
        Else
            ds = informe.infRangoAdelantoSubAgente(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, condicion, condicionVenta, "")
            CreaObjetoExcel(ds, fileName)
        End If

    End Sub
    ''' <summary>
    ''' Starts Excel through CreateObject and writes into the first sheet of a new workbook: fixed
    ''' headers in row 1, then one row per detail row from row 2.
    ''' </summary>
    Public Sub CreaObjetoExcel(ByVal dsEx As DataSet, ByVal fileName As String)

        Dim dtDataXLS As New DataTable()
        Dim fila As Integer = 0
        Dim indiceHoja As Integer = 0
        Dim CellValue As String
        Dim Correcto As Boolean = True

        'crea un objeto Excel 
        Dim oXL As Excel.Application = CreateObject("Excel.Application")

        'adiciona un libro nuevo
        Dim oWB As Excel.Workbook = oXL.Workbooks.Add

        'adiciona una nueva hoja
        Dim oSheet As Excel.Worksheet = CType(oWB.Worksheets.Item(1), Excel.Worksheet)

        Dim i As Long = 0
        Dim j As Long = 1

        'recorre por fila las columnas del datagrid de origen de datos  
        'y va exportando cada celda fila por fila

        oSheet.Cells(j, 1) = "Codigo"
        oSheet.Cells(j, 2) = "Nombre"
        oSheet.Cells(j, 3) = "Monto pagado"
        oSheet.Cells(j, 4) = "Monto retenido"
        oSheet.Cells(j, 5) = "Cedula"
        oSheet.Cells(j, 6) = "Numero de Cuenta"
        oSheet.Cells(j, 7) = "Modo de pago"
        oSheet.Cells(j, 8) = "Banco"

        ' Sorting the DefaultView by campo3 orders the rows by code; the sort stays on the passed
        ' table's view after return. With three detail rows, j runs 2, 3, 4.
        dsEx.Tables("Detalle").defaultView.Sort = "campo3"
        For i = 0 To dsEx.Tables("Detalle").DefaultView.Count - 1
            j += 1
            oSheet.Cells(j, 1) = dsEx.Tables("detalle").defaultView.Item(i)("campo3")
            oSheet.Cells(j, 2) = dsEx.Tables("detalle").defaultView.Item(i)("campo4")
            oSheet.Cells(j, 3) = dsEx.Tables("detalle").defaultView.Item(i)("Numero6")
            oSheet.Cells(j, 4) = dsEx.Tables("detalle").defaultView.Item(i)("Numero4")
            oSheet.Cells(j, 5) = dsEx.Tables("detalle").defaultView.Item(i)("campo5")
            oSheet.Cells(j, 6) = dsEx.Tables("detalle").defaultView.Item(i)("campo6")
            oSheet.Cells(j, 7) = dsEx.Tables("detalle").defaultView.Item(i)("campo11")
            oSheet.Cells(j, 8) = dsEx.Tables("detalle").defaultView.Item(i)("campo12")
        Next

        'hace visible la hoja de Excel para acceder a ella desde el explorador 
        oSheet.Application.Visible = True
        oSheet.SaveAs(fileName)

    End Sub

    Private Sub fecha3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha3.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        ' The Enter chain continues Fecha3, Fecha4, textbox20, textbox21, TextBox1, TextBox2 and
        ' then cmdMostrar.
        If key = 13 Then Fecha4.Focus()
        If key = 42 Then Mensaje(Fecha3.Mensaje, Nothing)
    End Sub

    Private Sub fecha4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha4.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then textbox20.Focus()
        If key = 42 Then Mensaje(Fecha4.Mensaje, Nothing)
    End Sub

    Private Sub textbox20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox20.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then textbox21.Focus()

    End Sub

    Private Sub textbox21_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textbox21.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then TextBox1.Focus()

    End Sub
    Private Sub TextBox20_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox20.Validated

        ' Leaving either time picker restyles both pickers.
        Fuente()

    End Sub
    Private Sub TextBox21_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles textbox21.Validated

        Fuente()

    End Sub
    ''' <summary>
    ''' An unticked time picker is drawn struck out, matching ArmarCondicion, which ignores its time
    ''' and uses the start or end of the day instead; both styles use size TAMANO1 + 0.25.
    ''' </summary>
    Private Sub Fuente()

        If textbox20.Checked = False Then
            textbox20.Font = New System.Drawing.Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), System.Drawing.FontStyle.Strikeout)
        Else
            textbox20.Font = New System.Drawing.Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), System.Drawing.FontStyle.Regular)
        End If
        If textbox21.Checked = False Then
            textbox21.Font = New System.Drawing.Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), System.Drawing.FontStyle.Strikeout)
        Else
            textbox21.Font = New System.Drawing.Font("Microsoft Sans Serif", CSng(TAMANO1 + 0.25), System.Drawing.FontStyle.Regular)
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
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then TextBox2.Focus()
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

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

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim key As Short = Asc(e.KeyChar)
        If key = 13 Then cmdMostrar.Focus()
    End Sub

    Private Sub cmdExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Rebuilds the filters from the current fields before exporting, so the spreadsheet does
        ' not reuse the last report's conditions.
        ArmarCondicion()
        InformeExcel()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
End Namespace

' A Windows Forms filter screen that collects branch, seller and date ranges, two amounts and a
' description, then opens a commission report laid out per seller or per supervisor. On load it
' sets captions, clears the fields, wires events and reads the window state and gradient colours
' from ElriVo.xml beside the running assembly. On closing it writes the same keys back. Enter and
' the arrow keys move focus around a fixed ring of fields, and '*' in a code box opens a lookup.
' cmdMostrar runs Validaciones and then ArmarCondicion, which sets condicion, condicionDevolucion
' and tipo for the report method that runs next.
Imports System.IO
Imports System.Xml
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Reflection
Namespace Stock
Public Class RangoComisionVendedor
    ''' <summary>
    ''' SQL filter text rebuilt by ArmarCondicion on every Mostrar; every clause begins with AND,
    ''' and it is empty when no filter is filled.
    ''' </summary>
    Dim condicion As String
    ''' <summary>
    ''' The same seller and branch clauses as condicion, but its date bounds apply to
    ''' VE.fechadevolucion instead of VE.FECHAVENTA.
    ''' </summary>
    Dim condicionDevolucion As String
    ''' <summary>
    ''' Colour names recorded only in ColorChanged and written unchanged into the XML by _Closing.
    ''' </summary>
    Dim Color1 As String
    Dim Color2 As String
    ''' <summary>
    ''' 0 selects the seller report and 1 the supervisor report; set by ArmarCondicion from
    ''' RadioButton1 and read by cmdMostrar_Click.
    ''' </summary>
    Dim tipo As Long

#Region "Codigo generado por el Diseñador de Windows Forms "

    ''' <summary>
    ''' Repaints so the gradient uses the new colours, and stores their names for _Closing to save.
    ''' </summary>
    Private Sub ColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopLeftColor.ColorChanged, BottomRightColor.ColorChanged
        Me.Refresh()
        Color1 = TopLeftColor.Color.Name.ToString
        Color2 = BottomRightColor.Color.Name.ToString
    End Sub
    ''' <summary>
    ''' Replaces the normal background with a diagonal gradient from TopLeftColor at the top left to
    ''' BottomRightColor at the bottom right, stretched over the whole client area.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' determinar donde end dibuja, dibuja degradado del bordeSup. Izq a Inf. Der.

        Dim LGB As Brush
        ' LinearGradientBrush throws when the rectangle has zero width or height, as in a
        ' minimized window; the empty Catch then ends the paint pass with no background drawn.
        Try
            LGB = New Drawing2D.LinearGradientBrush(Me.ClientRectangle, _
            TopLeftColor.Color, BottomRightColor.Color, _
            Drawing2D.LinearGradientMode.ForwardDiagonal)

            e.Graphics.FillRectangle(LGB, Me.ClientRectangle)
        Catch
        Finally
            ' LGB stays Nothing if the constructor threw, so the test avoids disposing nothing;
            ' otherwise the GDI brush is freed even when the fill fails.
            If Not LGB Is Nothing Then LGB.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The gradient depends on the client size, so the whole form is repainted rather than only the
    ''' newly exposed strip.
    ''' </summary>
    Private Sub _Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Refresh()
    End Sub

#End Region

    ''' <summary>
    ''' Reads ElriVo.xml from the folder of the running assembly. In it, configuration/Usuario
    ''' holds add entries whose key is the form Name, for window state, or the Name plus Color1 or
    ''' Color2, for a colour name. Keys that are absent leave the designer defaults in place.
    ''' </summary>
    Private Sub Configuraciones()
        'creando el objeto LISTADO y cargando el archivo de configuracion XML
        Dim listado As Assembly = System.Reflection.Assembly.GetExecutingAssembly
        ' The settings file is looked for in the folder that holds the executing assembly, not in
        ' the current directory.
        Dim dir As String
        dir = listado.Location
        dir = IO.Path.GetDirectoryName(dir)
        Dim fi As New FileInfo(dir & "\ElriVo.xml")
        Dim doc As New XmlDocument
        Dim enumerador As System.Collections.IEnumerator
        ' A missing or malformed file makes Load throw, and nothing here catches it, so the error
        ' reaches _Load.
        doc.Load(fi.FullName)
        ' Walks the children of the first Usuario element under configuration; keys that are not
        ' present never change anything.
        enumerador = doc.Item("configuration").Item("Usuario").GetEnumerator
        Dim item As XmlNode
        Do While enumerador.MoveNext
            item = enumerador.Current
            ' Nodes other than add, such as comments, are skipped.
            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Only the exact text "1" maximizes; any other value gives a normal window.
                    If item.Attributes.GetNamedItem("value").Value = "1" Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    Me.TopLeftColor.Color = System.Drawing.Color.FromName(item.Attributes.GetNamedItem("value").Value.ToString)
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    Me.BottomRightColor.Color = System.Drawing.Color.FromName(item.Attributes.GetNamedItem("value").Value.ToString)
                End If

            End If
        Loop
    End Sub
    ''' <summary>
    ''' Mirror of Configuraciones: it only overwrites the values of add entries that already exist,
    ''' never creates missing keys, and saves the whole document back.
    ''' </summary>
    Private Sub _Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        'creando el objeto LISTADO y cargando el archivo de configuracion XML
        Dim listado As Assembly = System.Reflection.Assembly.GetExecutingAssembly

        Dim dir As String
        dir = listado.Location
        dir = IO.Path.GetDirectoryName(dir)

        Dim fi As New FileInfo(dir & "\ElriVo.xml")
        Dim doc As New XmlDocument
        Dim enumerador As System.Collections.IEnumerator
        doc.Load(fi.FullName)

        enumerador = doc.Item("configuration").Item("Usuario").GetEnumerator
        Dim item As XmlNode
        Do While enumerador.MoveNext

            item = enumerador.Current

            If item.Name = "add" Then
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString Then
                    ' Minimized counts as not maximized, so it is stored as "0" and the window
                    ' opens normal next time.
                    If Me.WindowState = FormWindowState.Maximized Then
                        item.Attributes.GetNamedItem("value").Value = "1"
                    Else
                        item.Attributes.GetNamedItem("value").Value = "0"
                    End If
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color1" Then
                    item.Attributes.GetNamedItem("value").Value = Color1
                End If
                If item.Attributes.GetNamedItem("key").Value = Me.Name.ToString & "Color2" Then
                    item.Attributes.GetNamedItem("value").Value = Color2
                End If
            End If
        Loop
        ' Rewrites ElriVo.xml in place; entries for other forms are kept because the whole loaded
        ' document is saved.
        doc.Save(fi.FullName)
    End Sub

    ''' <summary>
    ''' Attached to the form's KeyPress in Texto; the character code is compared with Keys.Escape,
    ''' value 27.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim c As Short
        c = Asc(e.KeyChar)
        If c = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Resets every filter to its start state: seller report chosen, upper date set to today, and
    ''' focus on the first branch box, which starts the navigation ring. CheckBox1 is left as it is.
    ''' </summary>
    Private Sub Limpiar()
        Me.TextBox1.Text = ""
        Me.TextBox2.Text = ""
        Me.TextBox3.Text = ""
        Me.Label2.Text = ""
        Me.Label4.Text = ""
        Me.TextBox9.Text = ""
        Me.TextBox10.Text = ""
        Me.Label18.Text = ""
        Me.Label20.Text = ""
        Me.Fecha1.ResetText()
        Me.Fecha2.ResetText()
        Me.TxtMoneda1.Text = ""
        Me.TxtMoneda2.Text = ""
        Me.RadioButton1.Checked = True
        ' Runs after ResetText, so Fecha2 ends up showing today's short date while Fecha1 stays
        ' reset.
        Me.Fecha2.Text = Now.ToShortDateString
        ' Zeroes Campo_clave_tablas, the value each lookup handler tests after Buscar_Tabla.
        Campo_clave_tablas = 0
        Me.TextBox9.Focus()
    End Sub

    Private Sub Texto()
        Me.Label17.Text = "Desde Sucursal"
        Me.Label19.Text = "Hasta Sucursal"
        Me.Label1.Text = "Desde Vendedor"
        Me.Label3.Text = "Hasta Vendedor"
        Me.Label41.Text = "Desde Fecha"
        Me.Label43.Text = "Hasta Fecha"
        Me.Label5.Text = "Importe Millón"
        Me.Label6.Text = "Importe Plus"
        Me.Label7.Text = "Descripción Importe"
        Me.RadioButton1.Text = "Vendedor"
        Me.RadioButton2.Text = "Supervisor"
        Me.cmdMostrar.Text = "&Mostrar"
        Me.cmdLimpiar.Text = "Li&mpiar"
        ' Both amount boxes use the decimal count held in CANDECIMALESIMPORTE.
        TxtMoneda1.TxtMonedaDecimales = CANDECIMALESIMPORTE
        TxtMoneda2.TxtMonedaDecimales = CANDECIMALESIMPORTE
        Tool1.SetToolTip(Me.cmdMostrar, "Muestra el Informe en Formato de Impresion")
        Tool1.SetToolTip(Me.cmdLimpiar, "Limpia la pantalla")
        ' Added once per Texto call, and Texto runs only from _Load, so Salir is attached a single
        ' time.
        AddHandler Me.KeyPress, AddressOf Salir
    End Sub

    ''' <summary>
    ''' Configuraciones runs last, so the stored window state and colours override the designer
    ''' values.
    ''' </summary>
    Private Sub _Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Texto()
        Limpiar()
        AsignarEventos(Me)
        Configuraciones()
    End Sub

    Private Sub cmdMostrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMostrar.Click
        ' Validaciones must pass before ArmarCondicion runs, and ArmarCondicion must run before
        ' either report method, because they read condicion, condicionDevolucion and tipo.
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

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' A character that is not in StringCadena is turned into 0 and swallowed. So Enter and '*'
        ' take effect only if StringCadena contains them.
        Dim c As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(c)) = 0 Then
            c = 0
        End If

        If c = System.Windows.Forms.Keys.Enter Then
            TextBox2.Focus()
        End If

        ' 42 is '*'. After the lookup, a nonzero Campo_clave_tablas puts the key in Tag, the
        ' number in Text and the description in the label. c is then set to 0 so the '*' itself is
        ' never typed.
        If c = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            If Campo_clave_tablas <> 0 Then
                TextBox1.Tag = Campo_clave_tablas
                TextBox1.Text = Campo_numero_tablas
                Label2.Text = Campo_descripcion_tablas

            End If
            c = 0
        End If

        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(c)) = 0 Then
            c = 0
        End If

        If c = System.Windows.Forms.Keys.Enter Then
            Me.Fecha1.Focus()
        End If

        If c = 42 Then
            Buscar_Tabla("VENDEDOR", "DESVENDEDOR", "CODVENDEDOR", "NUMVENDEDOR", "Buscar Vendedores", "", "", "", "", "", "", "", "", "", "", "", "")
            If Not Campo_clave_tablas = 0 Then
                TextBox2.Tag = Campo_clave_tablas
                TextBox2.Text = Campo_numero_tablas
                Label4.Text = Campo_descripcion_tablas
            End If
            c = 0
        End If

        If c = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(c)) = 0 Then
            c = 0
        End If

        ' TextBox3 is the last field, so Enter jumps to cmdMostrar; this box has no lookup.
        If c = System.Windows.Forms.Keys.Enter Then
            cmdMostrar.Focus()
        End If
        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If InStr(StringCadena, Chr(c)) = 0 Then
            c = 0
        End If

        If c = System.Windows.Forms.Keys.Enter Then
            TextBox10.Focus()
        End If

        If c = 42 Then
            Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
            ' Compares against the text "0", where the seller boxes compare against the number 0.
            If Campo_clave_tablas <> "0" Then
                TextBox9.Tag = Campo_clave_tablas
                TextBox9.Text = Campo_numero_tablas
                Label18.Text = Campo_descripcion_tablas

            End If
            c = 0
        End If

        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox10.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        ' Same filtering as the other code boxes, with the Enter and '*' checks nested in the Else
        ' branch; from here Enter wraps to TextBox1.
        If InStr(StringCadena, Chr(c)) = 0 Then
            c = 0
        Else
            If c = System.Windows.Forms.Keys.Enter Then
                TextBox1.Focus()
            End If

            If c = 42 Then
                Buscar_Tabla("SUCURSAL", "DESSUCURSAL", "CODSUCURSAL", "NUMSUCURSAL", "Buscar Sucursal", "", "", "", "", "", "", "", "", "", "", "", "")
                If Campo_clave_tablas <> "0" Then
                    TextBox10.Tag = Campo_clave_tablas
                    TextBox10.Text = Campo_numero_tablas
                    Label20.Text = Campo_descripcion_tablas

                End If
                c = 0
            End If
        End If

        If c = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Date boxes accept any character; '*' shows whatever message the date control holds in
    ''' Mensaje.
    ''' </summary>
    Private Sub Fecha1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha1.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = System.Windows.Forms.Keys.Enter Then
            Me.Fecha2.Focus()
        End If
        If c = 42 Then
            Mensaje(Fecha1.Mensaje, Nothing)
        End If
    End Sub
    Private Sub Fecha2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Fecha2.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = System.Windows.Forms.Keys.Enter Then
            Me.TxtMoneda1.Focus()
        End If
        If c = 42 Then
            Mensaje(Fecha2.Mensaje, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' The amount boxes only handle Enter navigation, leaving input checks to the TxtMoneda
    ''' control.
    ''' </summary>
    Private Sub Txtmoneda1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda1.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = System.Windows.Forms.Keys.Enter Then
            Me.TxtMoneda2.Focus()
        End If
    End Sub
    Private Sub Txtmoneda2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMoneda2.KeyPress
        Dim c As Short = Asc(e.KeyChar)
        If c = System.Windows.Forms.Keys.Enter Then
            Me.TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Up and Down follow one ring: TextBox9, TextBox10, TextBox1, TextBox2, Fecha1, Fecha2,
    ''' TxtMoneda1, TxtMoneda2, TextBox3 and back to TextBox9. Enter follows the same order except
    ''' from TextBox3. Setting Handled stops the arrow key from also acting inside the control.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox10.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox3.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox10.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox10.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox9.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TextBox2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.Fecha2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Fecha2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Fecha2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TxtMoneda1.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.Fecha2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TxtMoneda2.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Txtmoneda2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMoneda2.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TxtMoneda1.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox3.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub Textbox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Up
                Me.TxtMoneda2.Focus()
                e.Handled = True
            Case System.Windows.Forms.Keys.Down
                Me.TextBox9.Focus()
                e.Handled = True
        End Select
    End Sub
    Private Sub TextBox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Validated
        ' On leaving the box, funcion.descripcion_rango receives the box, its description label,
        ' the number, table and description column names and EmpCodigo, and its return value is
        ' shown through Mensaje.
        Mensaje(funcion.descripcion_rango(Me.TextBox1, Me.Label2, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox2, Me.Label4, "NUMVENDEDOR", "VENDEDOR", "DESVENDEDOR", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox9_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox9, Me.Label18, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub TextBox10_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Validated
        Mensaje(funcion.descripcion_rango(Me.TextBox10, Me.Label20, "NUMSUCURSAL", "SUCURSAL", "DESSUCURSAL", EmpCodigo), Nothing)
    End Sub
    Private Sub Fecha1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha1.Validated
        ' Shows the date control's own message after validation, as '*' does on a key press.
        Mensaje(Fecha1.Mensaje, Nothing)
    End Sub

    Private Sub Fecha2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Fecha2.Validated
        Mensaje(Fecha2.Mensaje, Nothing)
    End Sub
    ''' <summary>
    ''' Checks the three ranges in turn and stops at the first inverted one, with focus on its Hasta
    ''' field. A range with only one end filled always passes.
    ''' </summary>
    Public Function Validaciones() As Boolean

        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0 Then
            ' The codes are compared as text, character by character, not as numbers: "10" sorts
            ' before "9", so 9 to 10 is rejected. This matches the quoted string comparisons built
            ' in ArmarCondicion.
            If Me.TextBox10.Text < Me.TextBox9.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox10.Focus()
                Return False
            End If
        End If

        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            If Me.TextBox2.Text < Me.TextBox1.Text Then
                Mensaje("El Hasta no puede ser menor al desde. Favor Verifique....", Nothing)
                Me.TextBox2.Focus()
                Return False
            End If
        End If
        ' Dates are compared as FechaDate values, but only when both FechaCadena strings are
        ' non-empty.
        If Fecha1.FechaCadena <> "" And Fecha2.FechaCadena <> "" Then
            If Fecha2.FechaDate < Fecha1.FechaDate Then
                Mensaje("La fecha debe ser mayor", Nothing)
                Me.Fecha2.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds both filter strings from scratch on every call, so filters from an earlier report
    ''' never carry over.
    ''' </summary>
    Private Sub ArmarCondicion()
        condicion = ""
        condicionDevolucion = ""
        ' Single quotes are doubled so each value stays inside its SQL string literal; for example
        ' A'B becomes A''B.
        Dim desdeVendedor As String = Replace(Me.TextBox1.Text, "'", "''")
        Dim hastaVendedor As String = Replace(Me.TextBox2.Text, "'", "''")
        Dim desdeSucursal As String = Replace(Me.TextBox9.Text, "'", "''")
        Dim hastaSucursal As String = Replace(Me.TextBox10.Text, "'", "''")
        Dim desdeFecha As String = Replace(Me.Fecha1.FechaCadena, "'", "''")
        Dim hastaFecha As String = Replace(Me.Fecha2.FechaCadena, "'", "''")
        ' Each range gives one of three forms: both ends give >= and <=, only Desde gives >=, only
        ' Hasta gives <=, and two empty boxes add nothing. For example, Desde 5 alone adds AND
        ' V.NUMVENDEDOR >= '5'.
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & desdeVendedor & "' AND V.NUMVENDEDOR <= '" & hastaVendedor & "' "
        End If
        If Me.TextBox1.Text.Length <> 0 And Me.TextBox2.Text.Length = 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR >= '" & desdeVendedor & "'"
        End If
        If Me.TextBox1.Text.Length = 0 And Me.TextBox2.Text.Length <> 0 Then
            condicion = condicion & "AND V.NUMVENDEDOR <= '" & hastaVendedor & "' "
        End If

        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & desdeSucursal & "' AND S.NUMSUCURSAL <= '" & hastaSucursal & "' "
        End If
        If Me.TextBox9.Text.Length <> 0 And Me.TextBox10.Text.Length = 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL >= '" & desdeSucursal & "'"
        End If
        If Me.TextBox9.Text.Length = 0 And Me.TextBox10.Text.Length <> 0 Then
            condicion = condicion & "AND S.NUMSUCURSAL <= '" & hastaSucursal & "' "
        End If
        ' Copied before any date clause, so the return filter shares the seller and branch limits
        ' but gets its own date column below.
        condicionDevolucion = condicion

        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            ' The lower bound starts at 00:00:00 and the upper bound ends at 23:59:59, so the
            ' whole last day is included.
            condicion = condicion & "AND VE.FECHAVENTA  >= CAST('" & desdeFecha & " 00:00:00 ' AS DATETIME) AND VE.FECHAVENTA <= CAST('" & hastaFecha & " 23:59:59 ' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condicion = condicion & "AND VE.FECHAVENTA >= CAST('" & desdeFecha & " 00:00:00 ' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condicion = condicion & "AND VE.FECHAVENTA <= CAST('" & hastaFecha & " 23:59:59 ' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena <> "" Then
            condicionDevolucion = condicionDevolucion & "AND VE.fechadevolucion  >= CAST('" & desdeFecha & " 00:00:00 ' AS DATETIME) AND VE.fechadevolucion <= CAST('" & hastaFecha & " 23:59:59 ' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena <> "" And Me.Fecha2.FechaCadena = "" Then
            condicionDevolucion = condicionDevolucion & "AND VE.fechadevolucion >= CAST('" & desdeFecha & " 00:00:00 ' AS DATETIME) "
        End If
        If Me.Fecha1.FechaCadena = "" And Me.Fecha2.FechaCadena <> "" Then
            condicionDevolucion = condicionDevolucion & "AND VE.fechadevolucion <= CAST('" & hastaFecha & " 23:59:59 ' AS DATETIME) "
        End If


        ' Any state other than RadioButton1 checked, normally RadioButton2, selects the supervisor
        ' report.
        If RadioButton1.Checked = True Then
            tipo = 0
        Else
            tipo = 1
        End If

    End Sub
    ''' <summary>
    ''' A new viewer is made on each click and shown without blocking, so earlier report windows
    ''' stay open beside this form.
    ''' </summary>
    Private Sub infRangoComisionVendedor()
        Ver = New VerInformes

        ' CheckBox1 picks only the layout: unchecked gives the summary report and checked gives
        ' the detail report. Both get the same data from informe.infComisionVendedorDetalle, built
        ' from the raw range texts, their labels, both amounts, the description, both filter
        ' strings, CARGAEXPRES and TARJETAS.
        If Me.CheckBox1.Checked = False Then
            reporte = New Reportes.infComisionVendedorResumen
            reporte.SetDataSource(informe.infComisionVendedorDetalle(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, TextBox1.Text, TextBox2.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, CARGAEXPRES, TARJETAS, condicionDevolucion))
        Else
            reporte = New Reportes.infComisionVendedorDetalle
            reporte.SetDataSource(informe.infComisionVendedorDetalle(TextBox9.Text, TextBox10.Text, Label18.Text, Label20.Text, TextBox1.Text, TextBox2.Text, Label2.Text, Label4.Text, Fecha1.FechaCadena, Fecha2.FechaCadena, TxtMoneda1.TxtMonedaBase, condicion, TxtMoneda2.TxtMonedaBase, TextBox3.Text, CARGAEXPRES, TARJETAS, condicionDevolucion))
        End If

        ' The group tree is hidden, and the viewer opens maximized.
        Ver.MyCrystalReportViewer1.DisplayGroupTree = False
        Ver.MyCrystalReportViewer1.ReportSource = reporte
        Ver.WindowState = FormWindowState.Maximized
        Ver.Show()

    End Sub

    ''' <summary>
    ''' Uses the supervisor layout whatever CheckBox1 says. It passes the ranges, labels, dates,
    ''' TxtMoneda1 and both filter strings, but not TxtMoneda2 or TextBox3.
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

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub


End Class
End Namespace
